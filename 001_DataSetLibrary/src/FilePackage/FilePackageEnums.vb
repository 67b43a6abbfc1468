Namespace FilePackage

    ''' <summary>
    ''' 内部メニューコード
    ''' </summary>
    Public Enum Menus
        M_NONE = 0
    End Enum

    ''' <summary>
    ''' VAL ファイルのセクション番号 (ValKwd の添字)
    ''' </summary>
    Public Enum PatternFileMode
        NORMAL = 0      '[general]
        PATTERN = 1     '[pattern]
    End Enum

    ''' <summary>
    ''' 文字設定 _MOJI_SZ の添字
    ''' </summary>
    Public Enum MojiMem
        ENo = 0             'Resolution * 1000
        RNo = 1             'Char Rotation Angle * 1000
        hSZ = 2             'Char Height Size
        wSZ = 3             'Char Width Size
        INT = 4             'Char Interval
        KAK = 5             'Char Draw Angle *10
        MYENO = 6           'Char Draw DCode
        MIRSW = 7           'Char Mirror Set Flag
        ANNULER_INTERVAL = 8
        ANNULER_STEP = 9
        YAJIRUSI_DCODE = 10
        YAJIRUSI_TYPE = 11
    End Enum

    ''' <summary>
    ''' パターンのウィンドウ _Pat_Win / _Pat_WinT / _Pat_WinL の添字
    ''' </summary>
    Public Enum PatWin
        MainWin = 0
        PhlayWin = 1
        MeanderWin = 2
    End Enum

    ''' <summary>
    ''' DRC のエラー層・クリアランス・実行フラグ (_layErrINH, _clrChkINH, _flgChkINH) の添字
    ''' </summary>
    Public Enum TFDATSIDE
        TFT = 0         'レイアウト 表
        TFB = 1         'レイアウト 裏
        TF_H = 2        '高さ 表
        BF_H = 3        '高さ 裏
        TFCOC = 4       'COC 表
        BFCOC = 5       'COC 裏
        PTFO = 6        'パターン 表
        PTBO = 7        'パターン 裏
        PTFB = 8        'パターン 内層
        VIATF = 9       'Via 表
        VIATB = 10      'Via 裏
        INPTF = 11      'パターン 内層 (IN)
    End Enum

    ''' <summary>
    ''' アパーチャの形状 (DCAPT.typ Mod 16)
    ''' </summary>
    Public Enum ShapeType
        Circle = 0
        Square = 1
        Rectangle = 3
        Octagon = 4
        SealLand = 15
    End Enum

    ''' <summary>
    ''' RecTbl.fid が指すテーブル
    ''' </summary>
    Public Enum FileID
        FileTfdt = 0
        FileBfdt = 1
        FileBfix = 2
        FileTfix = 3
    End Enum

    ''' <summary>
    ''' LayerListData.Type で探すリストの種類。ここで作るリストには無い値
    ''' </summary>
    Public Enum LDL_Type
        LDL_MOUNTER = 9
    End Enum

    Public Module FilePackageConst
        ''' <summary>
        ''' R(0) に続きのレコード番号を持つレコードの IID
        ''' </summary>
        Public Const USC_SCTL_TF As Short = 9
    End Module

End Namespace
