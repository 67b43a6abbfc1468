' Draws and hit-tests a resizable equalizer outline on a drawing window, sets pattern-input
' defaults, and cancels input that is in progress. SetEquPosition turns the six corner points in
' equsqr into rectangles in equslt/equsrb: 0–2 are the outline pieces, 3–6 are edge handles and
' 7–8 are drag handles. DispEquSquare shows the outline from those rectangles, CheckEquPosition
' maps a click to a rectangle index, and DispDragSquare reshapes the equsdr frame for that index.
' SetPTNGlobal runs once per layout and SetPTNLocal resets the per-type counters. EntryClear
' clears rubber-band lines and then steps back according to PTN_SubCmd.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports Common
Imports Common.TFDATA_MODULE
Imports Common.Structures_MODULE
Imports DataSetLibrary.FilePackage.FileLyoutModule
Partial Module mdlPTN_Input
	
	'-------------------------------------------------------------------------------
	' モジュール名 : mdlPTN_Input
	' 処理概要     : ﾊﾟﾀｰﾝ作成入力処理関連ルーチン群
	'-------------------------------------------------------------------------------
	
	' 共有変数宣言 (SystemModuleより)
	
	' " (useUsrLangDRC,useLangDRC)
	'-------------------------------------------------------------------------------
	' ﾊﾟﾀｰﾝ作図時の変数
	'-------------------------------------------------------------------------------
	
	' 以下共有変数宣言 (SystemModuleより)
	
	' ﾊﾟﾀｰﾝ複写用ﾊﾞｯｸｱｯﾌﾟデータ
	
	'-------------------------------------------------------------------------------
	' ｶｰｿﾙ制御，移動関連共有変数
	'-------------------------------------------------------------------------------
	
	
	'----------------------------------------------------------------
	'   usePTNDRC による差異 2001.02.10  START
	'----------------------------------------------------------------
	'----------------------------------------------------------------
	'   usePTNDRC による差異 2001.02.10  E N D
	'----------------------------------------------------------------
	
	' ﾊﾟﾀｰﾝ作図時の座標ﾃﾞｰﾀ
	
	' イコライザ
	
	' 2002.09.04
	
	
	' VCOLOR  color
	
	'-------------------------------------------------------------------------------
	' 関数名: DispEquSquare
	' 処理:   イコライザの最大シェイプを指定ウインドウ内に表示する
	' 日  付: 1995/02/09
	'-------------------------------------------------------------------------------
	Public Sub DispEquSquare(ByRef wnd As Object)
		Dim i As Short
		' All seven shapes are hidden before any of them is moved, so none shows at a stale spot
		' while the rectangles are being recomputed.
		Call DeleteEquSquare(wnd, False)
		' SetEquPosition must run first, because the loops below read the equslt/equsrb values it
		' writes.
		Call SetEquPosition(wnd)
		' Rectangles 0–2 map to shpEQU(0..2). Height is slt.Y minus rb.Y because in these
		' coordinates the top edge has the larger Y.
		For i = 0 To 2 'イコライザの上、左、下シェイプを表示
			With wnd
				.shpEQU(i).left = equslt(i).X
				.shpEQU(i).top = equslt(i).Y
				.shpEQU(i).width = equsrb(i).X - equslt(i).X
				.shpEQU(i).height = equslt(i).Y - equsrb(i).Y
				.shpEQU(i).Visible = True
			End With
		Next 
		' Handle shape i takes rectangle i+3, so shpHnd(0..3) cover rectangles 3..6. Only the
		' position is set here. Each handle keeps its own size, which SetEquPosition reads to size
		' those rectangles.
		For i = 0 To 3 'イコライザの上、左、下、右シェイプのハンドルを表示
			With wnd
				.shpHnd(i).left = equslt(i + 3).X
				.shpHnd(i).top = equslt(i + 3).Y
				.shpHnd(i).Visible = True
			End With
		Next 
	End Sub
	
	'-------------------------------------------------------------------------------
	' 関数名: DeleteEquSquare
	' 処理:   イコライザの最大シェイプの表示を消す
	' 日  付: 1995/02/09
	'-------------------------------------------------------------------------------
	Private Sub DeleteEquSquare(ByRef wnd As Object, ByRef vl As Boolean)
		' vl is the visibility applied to every outline piece and handle. False hides them;
		' EntryClear passes True to show them again at their last positions.
		Dim i As Short
		For i = 0 To 2 'イコライザの上、左、下シェイプを表示
			wnd.shpEQU(i).Visible = vl
		Next 
		For i = 0 To 3 'イコライザの上、左、下、右シェイプのハンドルを表示
			wnd.shpHnd(i).Visible = vl
		Next 
	End Sub
	
	'-------------------------------------------------------------------------------
	' 関数名: SetEquPosition
	' 処理:   イコライザシェイプのシェイプとハンドルの座標、及びサイズを決める
	' 日  付: 1995/02/09
	'-------------------------------------------------------------------------------
	Private Sub SetEquPosition(ByRef wnd As Object)
		Dim i As Short
		Dim cnt As Pnt 'イコライザシェイプの中心座標
		Dim hw As Single 'イコライザのシェイプの幅の半分
		Dim gpw As Single 'イコライザの上シェイプの幅
		Dim gph As Single 'イコライザの上シェイプの高
		Dim lplx As Double 'イコライザの上シェイプの始点座標
		Dim lply As Double 'イコライザの上シェイプの始点座標
		Dim lprx As Double 'イコライザの上シェイプの終点座標
		Dim lpry As Double 'イコライザの上シェイプの終点座標
		Dim plx As Double '中央上座標
		Dim pry As Double '中央上座標
		Dim elx As Double '中央下座標
		Dim ery As Double '中央下座標
		
		' Points (0,1), (2,3) and (4,5) each give one rectangle, and i/2 gives index 0, 1 or 2.
		' The smaller X and larger Y form the left-top corner whatever the point order. For
		' example, (30,10) and (5,40) give left-top (5,40) and right-bottom (30,10).
		For i = 0 To 4 Step 2 'シェイプ上の４点の座標からシェイプの始終端座標を求める
			If equsqr(i).X < equsqr(i + 1).X Then
				lplx = equsqr(i).X
				lprx = equsqr(i + 1).X
			Else
				lplx = equsqr(i + 1).X
				lprx = equsqr(i).X
			End If
			If equsqr(i).Y > equsqr(i + 1).Y Then
				lply = equsqr(i).Y
				lpry = equsqr(i + 1).Y
			Else
				lply = equsqr(i + 1).Y
				lpry = equsqr(i).Y
			End If
			Call DPtoLP(lplx, lply, equslt(i / 2).X, equslt(i / 2).Y)
			Call DPtoLP(lprx, lpry, equsrb(i / 2).X, equsrb(i / 2).Y)
		Next 
		
		' The centre and size of middle rectangle 1 place the handles. For example, slt(1)=(0,20)
		' and rb(1)=(40,0) give cnt=(20,10), gpw=40 and gph=20.
		cnt.X = (equslt(1).X + equsrb(1).X) / 2 'シェイプの中央を求める
		cnt.Y = (equslt(1).Y + equsrb(1).Y) / 2 '
		gpw = equsrb(1).X - equslt(1).X
		gph = equslt(1).Y - equsrb(1).Y
		
		' Handles 3–6 are squares of side 2*hw, centred on the top, bottom, left and right edge
		' midpoints of rectangle 1. With the example above and hw=2, handle 3 spans X 18..22 and Y
		' 22..18.
		hw = wnd.shpHnd(0).width / 2
		equslt(3).X = cnt.X - hw
		equsrb(3).X = cnt.X + hw
		equslt(3).Y = cnt.Y + gph / 2 + hw
		equsrb(3).Y = cnt.Y + gph / 2 - hw
		equslt(4).X = cnt.X - hw
		equsrb(4).X = cnt.X + hw
		equslt(4).Y = cnt.Y - gph / 2 + hw
		equsrb(4).Y = cnt.Y - gph / 2 - hw
		equslt(5).X = cnt.X - gpw / 2 - hw
		equsrb(5).X = cnt.X - gpw / 2 + hw
		equslt(5).Y = cnt.Y + hw
		equsrb(5).Y = cnt.Y - hw
		equslt(6).X = cnt.X + gpw / 2 - hw
		equsrb(6).X = cnt.X + gpw / 2 + hw
		equslt(6).Y = cnt.Y + hw
		equsrb(6).Y = cnt.Y - hw
		
		' The drag handles use shpDHnd's size. Points 0, 1, 4 and 5 are passed through DPtoLP
		' unsorted, reusing the earlier locals: lplx/lply hold point 0, lprx/lpry point 1, elx/ery
		' point 4 and plx/pry point 5.
		hw = wnd.shpDHnd(0).width / 2 'ドラッグ用座標
		Call DPtoLP(equsqr(0).X, equsqr(0).Y, lplx, lply) '中央上座標
		Call DPtoLP(equsqr(1).X, equsqr(1).Y, lprx, lpry)
		Call DPtoLP(equsqr(4).X, equsqr(4).Y, elx, ery) '中央下座標
		Call DPtoLP(equsqr(5).X, equsqr(5).Y, plx, pry)
		' equmod chooses which corners get the handles. When True, rectangle 7 takes point 1's X
		' with point 0's Y, and rectangle 8 takes point 4's X with point 5's Y. When False, the
		' pairing is swapped.
		If equmod = True Then '角度＞０の時
			equslt(7).X = lprx - hw '上左右シェイプのドラッグハンドルシェイプ
			equsrb(7).X = lprx + hw
			equslt(7).Y = lply + hw
			equsrb(7).Y = lply - hw
			equslt(8).X = elx - hw
			equsrb(8).X = elx + hw
			equslt(8).Y = pry + hw
			equsrb(8).Y = pry - hw
		Else
			equslt(7).X = lplx - hw
			equsrb(7).X = lplx + hw
			equslt(7).Y = lpry + hw
			equsrb(7).Y = lpry - hw
			equslt(8).X = plx - hw
			equsrb(8).X = plx + hw
			equslt(8).Y = ery + hw
			equsrb(8).Y = ery - hw
		End If
	End Sub
	
	'-------------------------------------------------------------------------------
	' 関数名: CheckEquPosition
	' 処理:   指定された座標でクリックされた領域を判定する
	' 日  付: 1995/02/09
	'-------------------------------------------------------------------------------
	Private Function CheckEquPosition(ByRef X As Single, ByRef Y As Single) As Short
		Dim i As Short
		' Handles are tested first, so a click on a handle that overlaps the outline selects the
		' handle. Tests include the edges, and the Y test is reversed because slt.Y is the top.
		' The result (1, 3–6, or 0/2, else -1) uses the same numbers as the drag cases in
		' DispDragSquare.
		For i = 3 To 6 '上下左右シェイプのハンドルをクリックしたか
			If X >= equslt(i).X And X <= equsrb(i).X And Y <= equslt(i).Y And Y >= equsrb(i).Y Then
				CheckEquPosition = i
				Exit Function
			End If
		Next 
		If X >= equslt(1).X And X <= equsrb(1).X And Y <= equslt(1).Y And Y >= equsrb(1).Y Then
			CheckEquPosition = 1
		Else
			' Step 2 visits only pieces 0 and 2. They get a 0.1 margin on every side, so a thin
			' piece can still be hit.
			For i = 0 To 2 Step 2 'イコライザシェイプのシェイプをクリックしたか
                If X >= equslt(i).X - 0.1! And X <= equsrb(i).X + 0.1! And Y <= equslt(i).Y + 0.1! And Y >= equsrb(i).Y - 0.1! Then
                    CheckEquPosition = i
                    Exit Function
                End If
			Next 
			CheckEquPosition = -1
		End If
	End Function
	
	'-------------------------------------------------------------------------------
	' 関数名: DispDragSquare
	' 処理:   イコライザシェイプのドラッグ枠の表示
	' 日  付: 1995/02/09
	'-------------------------------------------------------------------------------
	Private Sub DispDragSquare(ByRef wnd As Object, ByRef X As Single, ByRef Y As Single)
		Dim mx As Single
		Dim my As Single
		Dim dy As Single
		Dim dtop As Single
		Dim dbtm As Single
		Dim ggap As Single
		
		' ggap is the smallest width or height the frame may have. A move that would go below it
		' leaves through Exit Sub before the redraw, so the frame stays as last drawn.
		ggap = 2 * equgap
		Select Case equdrg 'ドラッグモード
			Case 1 'ボディードラッグ
				' Body drag moves by the change since the last pointer position, then stores the
				' pointer in equbdr. For example, equbdr=(10,10) and a pointer at (13,8) shift
				' both corners by (3,-2).
				mx = X - equbdr.X
				my = Y - equbdr.Y
				equsdr(0).X = equsdr(0).X + mx 'ドラッグ済み座標値に移動量を加算
				equsdr(0).Y = equsdr(0).Y + my
				equsdr(1).X = equsdr(1).X + mx
				equsdr(1).Y = equsdr(1).Y + my
				equbdr.X = X
				equbdr.Y = Y
			Case 3 '上下／左右シェイプのドラッグの時
				' The top edge follows Y. When equmod is True, the bottom moves the opposite way
				' by the same amount, keeping the centre fixed. For example, top 20, bottom 0 and
				' Y=25 give a new bottom of -5 and dy=30.
				dtop = Y
				dbtm = equsdr(1).Y
				If equmod = True Then
					dbtm = dbtm - (Y - equsdr(0).Y)
				End If
				dy = dtop - dbtm
				If dy < ggap Then
					Exit Sub
				End If
				equsdr(0).Y = dtop
				equsdr(1).Y = dbtm
			Case 4
				' Here dbtm holds the new top and dtop the new bottom. With equmod True, moving
				' the bottom down by 5 moves the top up by 5.
				dbtm = equsdr(0).Y
				dtop = Y
				If equmod = True Then
					dbtm = dbtm - (Y - equsdr(1).Y)
				End If
				dy = dbtm - dtop
				If dy < ggap Then
					Exit Sub
				End If
				equsdr(0).Y = dbtm
				equsdr(1).Y = dtop
			Case 5
				' Horizontal drags mirror the opposite edge when equmod is False, which is the
				' reverse of the vertical cases. Here dbtm is the left X and dtop the right X.
				dbtm = X
				dtop = equsdr(1).X
				If equmod = False Then
					dtop = dtop - (X - equsdr(0).X)
				End If
				dy = dtop - dbtm
				If dy < ggap Then
					Exit Sub
				End If
				equsdr(0).X = dbtm
				equsdr(1).X = dtop
			Case 6
				' Same as the left-edge case, but for the right edge: X becomes equsdr(1).X and
				' the left edge mirrors it when equmod is False.
				dbtm = equsdr(0).X
				dtop = X
				If equmod = False Then
					dbtm = dbtm - (X - equsdr(1).X)
				End If
				dy = dtop - dbtm
				If dy < ggap Then
					Exit Sub
				End If
				equsdr(0).X = dbtm
				equsdr(1).X = dtop
		End Select
		
		' An equdrg value with no matching case falls through and simply redraws the frame with
		' equsdr unchanged. The frame takes equsdr(0) as left-top and equsdr(1) as right-bottom.
		Call DeleteDragSquare(wnd) 'ドラッグ枠の座標、及びシェイプ表示
		With wnd
			.shpEQU(3).left = equsdr(0).X
			.shpEQU(3).top = equsdr(0).Y
			.shpEQU(3).width = equsdr(1).X - equsdr(0).X
			.shpEQU(3).height = equsdr(0).Y - equsdr(1).Y
			.shpEQU(3).Visible = True
		End With
	End Sub
	
	'-------------------------------------------------------------------------------
	' 関数名: DeleteDragSquare
	' 処理:   イコライザシェイプのドラッグ枠の非表示
	' 日  付: 1995/02/09
	'-------------------------------------------------------------------------------
	Private Sub DeleteDragSquare(ByRef wnd As Object)
		wnd.shpEQU(3).Visible = False
	End Sub
	
	'-------------------------------------------------------------------------------
	' 関数名: SetEquMode
	' 処理:   イコライザの表示事前処理
	' 日  付: 1995/02/09
	'-------------------------------------------------------------------------------
	Private Sub SetEquMode()
	End Sub
	
	'-------------------------------------------------------------------------------
	' 関数名: ResetEquMode
	' 処理:   イコライザの表示事後処理
	' 日  付: 1995/02/09
	'-------------------------------------------------------------------------------
	Private Sub ResetEquMode()
	End Sub
	
	'-------------------------------------------------------------------------------
	' 関数名 : GetSRec
	' 機能説明: ｲﾝﾀｰﾌｪｰｽﾞの次のｺﾏﾝﾄﾞのレコード番号を得る
	' 戻り値 : 次のコマンドのレコード番号
	' 備考   : 次のコマンドレコードが図形属性レコードならば，ﾚｺｰﾄﾞ番号を１つ
	'          進めるのはSetCmd～で行う．
	'-------------------------------------------------------------------------------
	Private Function GetSRec() As Integer
		Dim rec As Integer
		' For example, crec=5 gives 4, or 3 if irec(3) is type 13. The rec > 0 guard keeps
		' irec(-1) from being read, and crec=0 returns -1.
		rec = crec - 1 '既に作成されたレコード全体の次の番号
		If rec > 0 Then
			If irec(rec - 1).typ = 13 Then rec = rec - 1 '図形属性レコードがっていたら，スキップ
		End If
		GetSRec = rec
	End Function
	
	'-------------------------------------------------------------------------------
	' 関数名: SetPTNGlobal
	' 処理:   レイアウトに１度だけセットする処理
	' 日  付:
	'-------------------------------------------------------------------------------
	Public Sub SetPTNGlobal()
		'////////////////////////////////////////////////////////////////////////////
		'//// プロファイルにて設定可能な項目のセット
		'////////////////////////////////////////////////////////////////////////////
		
		' 角押ボタン・角度補正の初期値
		pusher = False
		HOSEI = 3
		
		' DRC results initialize.  2002.04.22
		rdrcerr = True
		
		' DRC チェックの有無 (usePTNDRC)  2001.02.10
		drcmod = True
		
		' taper length 0 or above 0  2000.01.03
		tplen = 0
		
		' カーソル種別の初期値
		curtype = 0
		
		' 色属性テーブル
		' system color is usin the default colors
		cmask(0) = &H1 '太線      (11,14)
		' Entry n holds bit n, so each entry is a single-bit mask. &H80000000 in entry 31 is, as a
		' Visual Basic hex literal, the negative Integer -2147483648 (the sign bit).
		cmask(1) = &H2 'キャラ    (6,9)
		cmask(2) = &H4 '文字      (13,2)
		cmask(3) = &H8 '部品名    (4,3)
		cmask(4) = &H10 'ｼﾝﾎﾞﾙ   (8,1)
		cmask(5) = &H20 'barcode  (5,7)
		cmask(6) = &H40 '細線      (7,5)
		cmask(7) = &H80 '寸法      (14,0)
		cmask(8) = &H100 '未使用   (15,15)
		cmask(9) = &H200 '配線１   (3,12)
		cmask(10) = &H400 '配線２  (10,10)
		cmask(11) = &H800 '配線３  (12,9)
		cmask(12) = &H1000 '配線４  (1,4)
		cmask(13) = &H2000 '配線５  (15,15)
		cmask(14) = &H4000 '配線６  (15,15)
		cmask(15) = &H8000 '配線７  (15,15)
		cmask(16) = &H10000 '配線８ (15,15)
		cmask(17) = &H20000 '配線9  (15,15)
		cmask(18) = &H40000 '配線10 (15,15)
		cmask(19) = &H80000 '配線11 (15,15)
		cmask(20) = &H100000 '配線12 (15,15)
		cmask(21) = &H200000 '配線13 (15,15)
		cmask(22) = &H400000 '配線14 (15,15)
		cmask(23) = &H800000 '配線15 (15,15)
		cmask(24) = &H1000000 '配線16 (15,15)
		cmask(25) = &H2000000 '配線17 (15,15)
		cmask(26) = &H4000000 '配線18 (15,15)
		cmask(27) = &H8000000 '配線19 (15,15)
		cmask(28) = &H10000000 '配線20 (15,15)
		cmask(29) = &H20000000 '配線21 (15,15)
		cmask(30) = &H40000000 '配線22 (15,15)
		cmask(31) = &H80000000 '配線23 (15,15)
		
		' 表面と裏面の色       $$$ 07/22
		' §1.3												訂正項目 OP-F-D04
		' *VCOLOR  color
		VColor(0) = 11 '藤色 (表面)
		' VColor and gcolor are read as pairs by index 0–5: the face colour and the reverse-side
		' colour for the same entry.
		gcolor(0) = 14 'あずき（裏面）
		VColor(1) = 6 '緑    (表面)
		gcolor(1) = 9 '鶯    (裏面)
		VColor(2) = 13 '緋    (表面)
		gcolor(2) = 2 '浅葱  (裏面)
		VColor(3) = 4 '青    (表面)
		gcolor(3) = 3 '千歳緑（裏面）表面と裏面の色をかえる
		VColor(4) = 8 '銀ねず （表面)
		gcolor(4) = 1 '薄鈍色 （裏面）
		VColor(5) = 5 '桃色   （表面）
		gcolor(5) = 7 'ライトグレー
		
		
		'----2002.09.04---------------------------------------------
		ptnkwd(0) = "[PatternLine]"
		' These are bracketed section names used as keywords.
		ptnkwd(1) = "[PatternVia]"
		ptnkwd(2) = "[PatternTaper]"
		ptnkwd(3) = "[PatternAreaDRC]"
		ValKwd(0) = "[General]"
		ValKwd(1) = "[Pattern]"
		
		'----2009/09/22 配線設定を決めておく
		NET_DSP = 0
        NET_VG_SW = 1
		NET_MIN_SW = 1
		
		NET_PBTN = 0
		NET_SBTN = 0
		
		
		crats = 0
		cvgrats = 0
		
		Call SetNega(0, 1)
	End Sub
	
	'-------------------------------------------------------------------------------
	' 関数名: SetPTNLocal
	' 処理:   ねType単位の処理
	' 日  付: 1995/02/16
	'-------------------------------------------------------------------------------
	Public Sub SetPTNLocal()
		' データ管理情報の初期化
		crctb = 0 '部品構成管理テーブル数
		' With crec at zero, GetSRec returns -1 until records are added again.
		crec = 0 '作図用レコードカウンタ
		cpnt = 0 'ポイント数
		deflgd = False 'ﾃﾝﾎﾟﾗﾘ表示ﾌﾗｸﾞ   (TRUE:表示中)
		deflgm = False ' 最小間隔線表示ﾌﾗｸﾞ (TRUE:表示中)
		f_refresh = False 'ﾘﾌﾚｯｼｭ要求ﾌﾗｸﾞ (TRUE:要求)
		stkct = 0 '---- 複合ｺﾏﾝﾄﾞスタック数
		curcrs = False 'デフォルト値
		f_canmove = False 'デフォルト値
		pmiddle.X = 99999 'デフォルト値
		frubber = False 'デフォルト値
	End Sub
	
	'-------------------------------------------------------------------------------
	' 関数名: EntryClear
	' 処理:   入力中だったものの取消し
	' 日  付: 1995/02/16
	'-------------------------------------------------------------------------------
	Public Sub EntryClear()
		Dim x As Double, y As Double
		Dim l As Short
		Dim cl As Integer

        ' 線種選択のゴムバンド表示中なら,それを消してから.
        If deflgm = True Then
            ' The minimum-spacing rubber band is drawn again with colour 14 on the layer of prepno
            ' to remove it. The flag is then cleared so a second cancel does not repeat this.
            l = GetLayer(prepno)

            ' 最小間隔bゴムバンドの描画
            DspLine_Renamed(l, epnt1, epnt2, epntm, QBColor(14))

            deflgm = False
        End If

        ' ゴムバンドの表示中なら, それを消してから.
        If deflgd = True Then
            ' 直前の命令を削除する
            DspTemp(0, crrec, errec, QBColor(15))
            ' Clearing deflgd stops the temporary records crrec..errec from being redrawn on the
            ' next cancel.
            deflgd = False
        End If

        ' 各動作に応じて事後処理を行う
        Select Case PTN_SubCmd
            ' Each sub-command undoes its own state. Values without a case get only the
            ' rubber-band cleanup above.
            Case 1 ' MiracleLine
                If cpnt = 0 Then Exit Sub

                ' 最小間隔線描画命令を削除する
                Call DispRubber()
                ' ***任意位置からの作成時に必要な処理　92.06.08
                Call DispMinLine(mpnt1.X, mpnt1.Y, mpnt2.X, mpnt2.Y, 1)
                ' Removes the last point. If points remain, the minimum-spacing guide is redrawn
                ' from the new last point; for example, cpnt 3 becomes 2 and the line starts at
                ' ipnt(1).
                cpnt = cpnt - 1
                If cpnt > 0 Then
                    ' 残っているポイントがある場合
                    Call OnePntUndo() ' １点前へ復帰
                    Call GetMinPoint(ipnt(cpnt - 1).X, ipnt(cpnt - 1).Y, x, y)
                    Call DispMinLine(ipnt(cpnt - 1).X, ipnt(cpnt - 1).Y, x, y, 0)
                Else
                    ' ポイントがなくなった場合
                    If cmrctb > 0 Then
                        ' 部品選択固定モード
                        dpsh = 0
                        apsh = -1
                        TFDT_PATTERN_set(False, 4)
                    Else
                        ' その他の場合
                        Call RestoreData()
                    End If
                    Call MSG_DISP(166) ' 拡張命令のメッセージを表示
                    Call MENU_LOCK_OFF() ' メニュー選択の禁止を解除
                    Call SigPostProcess()
                End If

            Case 2 ' 複写
                If crctb = 0 Then Exit Sub
                ' 最小間隔線描画命令を削除する
                Call DispMRubber()
                ' With no pending point, the whole copy is dropped. DispTemp must run before crec
                ' is zeroed, because it uses crec-1 as the last record.
                If cpnt = 0 Then
                    ' 次のポイントなし
                    Call SvRsIrec(False, mrec, mcnt)
                    Call DispTemp(0, crec - 1, 3) ' !!
                    crec = 0
                    Call RestoreData()
                    Call SetMousePointer(WCursor)
                    Call MSG_DISP(163) ' 複写終了メッセージの表示
                    Call MENU_LOCK_OFF() ' メニュー選択の禁止を解除
                    Call SigPostProcess()
                Else
                    ' With points pending, cancelling steps back one point. At zero points
                    ' ResetMPoint runs and message 162 is shown, so the copy stays active.
                    cpnt = cpnt - 1 ' 前のポイントへ
                    If cpnt > 0 Then
                        Call OnePntUndo() ' １点前へ復帰
                    Else
                        Call ResetMPoint()
                        Call MSG_DISP(162) ' 複写開始メッセージの表示
                    End If
                End If

            Case 5 ' 消去
                If crctb = 0 Then Exit Sub
                ' Delete uses the copy's teardown when no point is pending. Otherwise it steps
                ' back like case 1, but at zero points it always takes the part-selection reset.
                If cpnt = 0 Then
                    ' 次のポイントなし
                    Call DispMRubber()
                    Call SvRsIrec(False, mrec, mcnt)
                    Call DispTemp(0, crec - 1, 3) ' !!
                    crec = 0
                    Call RestoreData()
                    Call SetMousePointer(WCursor)
                    Call MSG_DISP(163) ' 複写終了メッセージの表示
                    Call MENU_LOCK_OFF() ' メニュー選択の禁止を解除
                    Call SigPostProcess()
                Else
                    Call DispRubber()
                    ' ***任意位置からの作成時に必要な処理   92.06.08
                    Call DispMinLine(mpnt1.X, mpnt1.Y, mpnt2.X, mpnt2.Y, 1)
                    cpnt = cpnt - 1
                    If cpnt > 0 Then
                        ' 残っているポイントがある場合
                        Call OnePntUndo() ' １点前へ復帰
                        Call GetMinPoint(ipnt(cpnt - 1).X, ipnt(cpnt - 1).Y, x, y)
                        Call DispMinLine(ipnt(cpnt - 1).X, ipnt(cpnt - 1).Y, x, y, 0)
                    Else
                        '部品選択固定モード
                        dpsh = 0
                        apsh = -1
                        TFDT_PATTERN_set(False, 4)
                        Call SetMousePointer(WCursor)
                        Call MSG_DISP(163) ' 複写終了メッセージの表示
                        Call MENU_LOCK_OFF() ' メニュー選択の禁止を解除
                        Call SigPostProcess()
                    End If
                End If

            Case 6 ' 複写終了
                If crctb = 0 Then Exit Sub '参照中のMrtable，crtcは初期設定されていない。

                ' Redisplays the mrctb entries before RestoreData, then ends the command.
                Call DispData(1, mrctb, 3, 0, 0, True, True, True, 0, -1, -1) ' 元に戻す
                Call RestoreData()
                Call SetMousePointer(WCursor)
                Call MSG_DISP(165) ' 複写終了メッセージの表示
                Call MENU_LOCK_OFF() ' メニュー選択の禁止を解除
                Call SigPostProcess()

            Case 7 ' ｲｺﾗｲｻﾞ表示
                ' イコライザ作図             2002.05.28 add
                Call DispTemp(0, crec - 1, 1)
                Call RestoreData()
                crec = 0

                With My.Forms
                    Call DeleteEquSquare(.work_dw, False)
                End With
                Call ResetEquMode()
                cpnt = 0
                Call SetMousePointer(System.Windows.Forms.Cursors.Cross)
                PTN_SubCmd = 1
                Call MSG_DISP(166) ' 拡張命令のメッセージを表示
                Call MENU_LOCK_OFF() ' メニュー選択の禁止を解除

                Call SigPostProcess()

            Case 8 ' 移動量入力
                Call DispMRubber()
                If cpnt = 0 Then
                    ' 次のポイントなし
                    Call SvRsIrec(False, equdt, cequdt)
                    Call DispTemp(0, crec - 1, 3) ' !!
                    ' イコライザ作図             2002.05.28 add
                    With My.Forms
                        Call DeleteEquSquare(.work_dw, True)
                    End With
                    PTN_SubCmd = 7
                    Call MSG_DISP(167) ' ｲｺﾗｲｻﾞの表示メッセージの表示
                Else
                    ' Like the copy case: one point back, or at zero points back to the start
                    ' prompt while staying in sub-command 8.
                    cpnt = cpnt - 1 ' １つ前のポイントへ
                    If cpnt > 0 Then
                        Call OnePntUndo() ' １点前へ復帰
                    Else
                        Call ResetMPoint()
                        Call MSG_DISP(162) ' 複写開始メッセージの表示
                    End If
                End If

                '----add 2002.05.02---------------------------
            Case 9, 10
                If crctb = 0 Then Exit Sub

                ' cl keeps the count because crctb is zeroed right after DispData uses it.
                cl = crctb
                Call DispData(cl, rctb, 3, 0, 0, True, True, True, 0, -1, -1) ' 元に戻す
                crctb = 0
                Call SetMousePointer(WCursor)
                Call MSG_DISP(9) ' 移動終了メッセージの表示
                Call MENU_LOCK_OFF() ' メニュー選択の禁止を解除
                '--------------------------------------------

        End Select

		
    End Sub
End Module
