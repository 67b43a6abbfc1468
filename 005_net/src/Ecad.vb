' Converts between an ECAD-style netlist and flat "signal reference pin" lines. Convert reads
' records through GetRecode and skips blank, version and "*" comment lines. It takes a signal name
' from the text before "(" and treats later lines starting with "/" as more pins of that signal
' until a line ends with ";". For each entry it writes the reference and pin to ConvertOut.
' Problems go to ConvertEOut, which gets a header before the first one. PutDatas does the reverse,
' grouping consecutive PINLIST entries into blocks, and Sample returns a help text describing the
' format.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Common.UpgradeUtility
Public Class Ecad
	Inherits _Format
	
	''' <summary>
	''' sigtanblk carries state between records: 1 means the current signal block has not yet seen
	''' ";", so the next line is a continuation and keeps the previous sigtan.
	''' </summary>
	Public Overrides Function Convert() As Boolean
		Dim readed As Short
		Dim recode As Short
		Dim linecount As Integer
		Dim i, j As Short
		Dim wk As String
		Dim sigtanblk As Short
		Dim sigtan As String
		Dim kaigyou As String
		Dim tan, ref, pinl, err As String
		Dim zenhan, refhan As String
		On Error GoTo Conv_Err        ' エラートラップの設定
		
		linecount = 1 '読み込み行数
		
		ConvertData = 0
		ConvertErr = 0
		readed = 0
		sigtanblk = 0
		sigtan = ""
		
		kaigyou = "CADNES,ECAD netlist"
		ConvertOut.WriteLine(kaigyou)      'ヘッダー
' Despite its name, this label is the top of the read loop; every path that finishes a line jumps
' back here. A nonzero recode ends conversion, with a message only if no non-empty line was ever
' read.
Conv_End: 
		kaigyou = GetRecode(recode)
		If recode <> 0 Then
			If readed = 0 Then
				MsgBox(ResourcesGetString(2336), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
			End If
			Convert = False
			Exit Function
		End If
		wk = kaigyou
		If kaigyou = "" Then GoTo Conv_End
		linecount = linecount + 1   'データ行数
		readed = 1
		kaigyou = Tabsp(kaigyou)
		If kaigyou = "" Then GoTo Conv_End
		If kaigyou = "END." Then
			Convert = False
			Exit Function
		End If
		If VB.Left(kaigyou, 3) = "{$V" Then GoTo Conv_End
		If VB.Left(kaigyou, 1) = "*" Then GoTo Conv_End 'コメント行
		
		
		If sigtanblk <> 0 Then GoTo Course_3
		'        ビントで番号を得る(ピリオド付き)
		sigtan = ""
		tan = ""
		pinl = ""
		' For text such as "GND     (,LS00,IC1,,,,,,,,,0010001,7,14,0,+,GND", i is 9, sigtan
		' becomes "GND" and the rest after "(" is kept.
		i = InStr(kaigyou, "(")
		If i < 1 Then GoTo Conv_err1
		If i > 1 Then
			sigtan = Trim(VB.Left(kaigyou, i - 1))
		End If
		If sigtan = "" Or Len(kaigyou) = i Then GoTo Conv_err1
		kaigyou = VB.Right(kaigyou, Len(kaigyou) - i)
		' A space inside the signal name is only logged; the line is still converted.
		If InStr(sigtan, " ") > 0 Then
			err = ResourcesGetString(8474) & " " & Str(linecount) & "<-->" & wk
			If ConvertErr = 0 Then
				ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
				ConvertEOut.WriteLine(ResourcesGetString(2395) & "ECAD")
				ConvertEOut.WriteLine("")
			End If
			ConvertEOut.WriteLine(err)
			ConvertErr = ConvertErr + 1
		End If
Course_3: 
		If VB.Left(kaigyou, 1) = "/" And Len(kaigyou) > 1 Then
			kaigyou = Trim(VB.Right(kaigyou, Len(kaigyou) - 1))
		End If
		zenhan = ""
		refhan = ""
		ref = ""
		' Splits off three comma fields. In the example ",LS00,IC1,..." these are "", "LS00" and
		' "IC1".
		i = InStr(kaigyou, ",")
		If i < 1 Or Len(kaigyou) = i Then GoTo Conv_err3
		If i > 1 Then
			zenhan = Trim(VB.Left(kaigyou, i - 1))
		End If
		kaigyou = VB.Right(kaigyou, Len(kaigyou) - i)
		i = InStr(kaigyou, ",")
		If i < 1 Or Len(kaigyou) = i Then GoTo Conv_err3
		If i > 1 Then
			refhan = Trim(VB.Left(kaigyou, i - 1))
		End If
		kaigyou = VB.Right(kaigyou, Len(kaigyou) - i)
		i = InStr(kaigyou, ",")
		If i < 1 Then GoTo Conv_err3
		' A third comma that ends the text leaves no pin part, so this reports the pin error
		' rather than the field error.
		If Len(kaigyou) = i Then GoTo Conv_err4
		If i > 1 Then
			ref = Trim(VB.Left(kaigyou, i - 1))
		End If
		kaigyou = VB.Right(kaigyou, Len(kaigyou) - i)
		If zenhan = "" And refhan = "" And ref = "" Then GoTo Conv_err3
		' The reference is the third field if present, else the first, else the second, so the
		' example gives "IC1".
		If ref <> "" Then
			tan = ref
		Else
			If zenhan <> "" Then
				tan = zenhan
			Else
				tan = refhan
			End If
		End If
		
		
		' Skips nine more fields. In the example the remainder ",,,,,,,,0010001,7,14,..." loses
		' eight empty fields and "0010001", leaving "7,14,0,+,GND".
		For j = 1 To 9
			i = InStr(kaigyou, ",")
			If i < 1 Then GoTo Conv_err4
			If Len(kaigyou) = i Then GoTo Conv_err4
			kaigyou = VB.Right(kaigyou, Len(kaigyou) - i)
		Next 
		'    ピン番号を得る
		i = InStr(kaigyou, ",")
		' Values below 2 mean there is no comma after the pin or the pin field is empty. The
		' example yields pin "7" and writes "GND IC1 7".
		If i < 2 Then GoTo Conv_err4
		
		pinl = Trim(VB.Left(kaigyou, i - 1))
		If pinl = "" Then GoTo Conv_err4
		'ECAD1NET LAYER書き込み
		wk = sigtan & " " & tan & " " & pinl
		
		'成　型
		ConvertOut.WriteLine(wk)
		ConvertData = ConvertData + 1
		'ピン、１部品重複
		If InStr(tan, " ") > 0 Then
			err = ResourcesGetString(8475) & " " & Str(linecount) & "<-->" & wk & vbCr & " REF= " & tan
			If ConvertErr = 0 Then
				ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
				ConvertEOut.WriteLine(ResourcesGetString(2395) & "ECAD")
				ConvertEOut.WriteLine(" ")
			End If
			ConvertEOut.WriteLine(err)
			ConvertErr = ConvertErr + 1
		End If
		
		If InStr(pinl, " ") > 0 Then
			err = ResourcesGetString(8476) & " " & Str(linecount) & "<-->" & wk & vbCr & " REF = " & tan & " PIN = (" & pinl & ")"
			If ConvertErr = 0 Then
				ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
				ConvertEOut.WriteLine(ResourcesGetString(2395) & "ECAD")
				ConvertEOut.WriteLine(" ")
			End If
			ConvertEOut.WriteLine(err)
			ConvertErr = ConvertErr + 1
		End If
		
		' A trailing ";" closes the signal block, so the next line must start a new signal.
		If VB.Right(kaigyou, 1) = ";" Then
			sigtanblk = 0
			GoTo Conv_End
		End If
		sigtanblk = 1
		
		GoTo Conv_End
		
' Conv_err1, Conv_err3 and Conv_err4 only build a message and continue into Conv_err2. That code
' logs the message and decides the block state from the raw line wk.
Conv_err1: 
		kaigyou = ResourcesGetString(11117) & " " & Str(linecount)
		kaigyou = kaigyou & "<-->" & wk
Conv_err2: 
		'エラー処理
		If ConvertErr = 0 Then
			ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
			ConvertEOut.WriteLine(ResourcesGetString(2395) & "ECAD")
			ConvertEOut.WriteLine(" ")
		End If
		ConvertEOut.WriteLine(kaigyou)
		ConvertErr = ConvertErr + 1
		System.Windows.Forms.Application.DoEvents()
		If VB.Right(wk, 1) = ";" Then
			sigtanblk = 0
			GoTo Conv_End
		End If
		' After an error on an opening line with no signal name, sigtan is empty, so the next line
		' is parsed as a new signal.
		If sigtan <> "" Then sigtanblk = 1
		
		GoTo Conv_End
Conv_err3: 
		kaigyou = ResourcesGetString(6297) & " Line No.= " & Str(linecount) & "<-->" & wk
		GoTo Conv_err2
Conv_err4: 
		kaigyou = ResourcesGetString(5447) & " Line No.= " & Str(linecount) & "<-->" & wk
		GoTo Conv_err2
' Any runtime error restores the cursor, reports the error text and stops conversion.
Conv_Err: 
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		kaigyou = "Net Input of ECAD Format " & ErrorToString()
		MsgBox(kaigyou, MsgBoxStyle.OkOnly, ResourcesGetString(1562))
		Convert = False
		Exit Function
	End Function
	
	Public Overloads Overrides Sub Initialize()
		FormatName = ResourcesGetString(6785)
        FormatIndex = 12
	End Sub
	
	Public Overrides Function PutDatas(ByVal data As List(Of Common.PINLIST)) As Boolean
		Dim ii As Integer
		Dim Sigtmp As String
		Dim kaigyou As String
		Dim r As String
		Dim t As String
		Dim pin As String
		On Error GoTo Err_Renamed
		Sigtmp = ""
		kaigyou = ""
		'以下ヘッダー部 Main.vbのCall InitAllを外すと良い。
		ConvertOut.WriteLine("{$V1.3}")
        ConvertOut.WriteLine("*{POST V2.4}")
        ConvertOut.WriteLine("*NO LAYER MANAGEMENT NETLIST*")
		ConvertOut.WriteLine("*FILE NAME : TEST  *")
		' Input is expected grouped by Sig. A signal that appears in two separate runs produces
		' two blocks.
		For ii = 0 To data.Count - 1
			Dim item As Common.PINLIST = data.Item(ii)
			r = VB.Trim(item.[Sig])
			item = data.Item(ii)
			t = VB.Trim(item.Ref)
			item = data.Item(ii)
			pin = VB.Trim(item.Tan)
			'信号名が前のSigtmpと異なる場合
			If r <> Sigtmp Then
				Sigtmp = r
				If kaigyou <> "" Then
					' Each line is written one iteration late, so the previous block's last line
					' can get ");" when a new signal starts.
					ConvertOut.WriteLine(kaigyou & ");")
				End If
				'先頭タブ挿入
				If Len(r) < 9 Then
                    kaigyou = r & StrDup(9 - Len(r), " ")
				Else
                    kaigyou = r & " "
				End If
				' The reference goes in the third field and the pin after ten commas, matching
				' Convert's three-field split plus nine skipped fields.
				kaigyou = kaigyou & "(,," & t & ",,,,,,,,,," & pin & ",,,,"
			Else
				'名前に変化ない場合
                ConvertOut.WriteLine(kaigyou)
				' Continuation lines use nine spaces and "/" in place of the name.
				kaigyou = "         /,," & t & ",,,,,,,,,," & pin & ",,,,"
			End If
		Next 
		'最終網書き込み処理
		If kaigyou <> "" Then
			ConvertOut.WriteLine(kaigyou & ");")
		End If
		ConvertOut.WriteLine("END.")
		Exit Function
Err_Renamed: 
		MsgBox(ErrorToString, MsgBoxStyle.OkOnly, "Ecad1 エラ－")
		Exit Function
	End Function
	
	Public Overrides Function Sample() As Generic.List(Of String)
		Dim tmp As New List(Of String)

		tmp.Add(Title())
		tmp.Add("")
		tmp.Add("")
		' The lines below show the format template first, then an example netlist with four
		' signals.
		tmp.Add(Space(10) & "{$V1.3}")
        tmp.Add(Space(10) & "*{POST V2.3}")
        tmp.Add(Space(10) & "*NO LAYER MANAGEMENT NETLIST*")
		tmp.Add(Space(10) & "*FILE NAME : TEST   *")
		tmp.Add(Space(10) & "信号名称△（－，－，参照名，，，，，，，，，，端子番号，，，，")
		tmp.Add(Space(10) & "△△△△△／－，－，参照名，，，，，，，，，，端子番号，，，，）；")
		tmp.Add(Space(10) & "ＥＮＤ．")
		tmp.Add(" ")
		tmp.Add(Space(10) & "カンマの前後の空白は有ってもかまいません。")
		tmp.Add(" ")
		tmp.Add(Space(10) & "{$V1.3}")
        tmp.Add(Space(10) & "*{POST V2.4}")
        tmp.Add(Space(10) & "* NO LAYER MANAGEMENT NETLIST *")
		tmp.Add(Space(10) & "* FILE NAME:TEST     *")
		tmp.Add(Space(10) & "GND     (,LS00,IC1,,,,,,,,,0010001,7,14,0,+,GND")
		tmp.Add(Space(10) & "        /LS00,LS00,IC2,,,,,,,,,0010003,7,14,0,+,GND")
		tmp.Add(Space(10) & "        /LS00,LS00,IC3,,,,,,,,,0010002,7,14,0,+,GND")
		tmp.Add(Space(10) & "        /LS00,LS00,U1,,,,,,,,,0010004,7,14,0,+,GND);")
		tmp.Add(Space(10) & "Q0010001(,LS00,IC1,,,,,,,,,0010001,5,14,.4,+,I")
		tmp.Add(Space(10) & "        /LS00,LS00,U1,,,,,,,,,0010004,3,14,8,-,O")
		tmp.Add(Space(10) & "        /LS00,LS00,IC3,,,,,,,,,0010002,1,14,.4,+,I);")
		tmp.Add(Space(10) & "Q0010002(,LS00,IC1,,,,,,,,,0010001,4,14,.4,+,I")
		tmp.Add(Space(10) & "        /LS00,LS00,IC2,,,,,,,,,0010003,3,14,8,-,O")
		tmp.Add(Space(10) & "        /LS00,LS00,IC3,,,,,,,,,0010002,2,14,.4,+,I);")
		tmp.Add(Space(10) & "VCC     (,LS00,IC1,,,,,,,,,0010001,14,14,0,+,VCC")
		tmp.Add(Space(10) & "        /LS00,LS00,IC2,,,,,,,,,0010003,14,14,0,+,VCC")
		tmp.Add(Space(10) & "        /LS00,LS00,IC3,,,,,,,,,0010002,14,14,0,+,VCC")
		tmp.Add(Space(10) & "        /LS00,LS00,U1,,,,,,,,,0010004,14,14,0,+,VCC);")
        tmp.Add(Space(10) & "END.")
        Return tmp
	End Function
End Class
