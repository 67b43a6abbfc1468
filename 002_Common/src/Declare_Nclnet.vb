''' <summary>
''' Exposes functions of the native Nclnet library to managed code, most of them getters that fill
''' records into a caller's array. Each numbered GetPcbadm entry pairs a private Declare, which
''' takes one ByRef struct of a *_Declare type, with a public function of the same name, which takes
''' an array of the matching managed type. The public function builds a *_Declare buffer and lets
''' the native call fill it through the buffer's first element. It then hands the buffer and the
''' caller's array to ToManagedData. SCplygof forwards to Declare_Nclstd.PSCplygof instead, and
''' callers use StrtoByte, GetPcbadm0 and GetPcbadm859 directly.
''' </summary>
Public Module Declare_Nclnet

    'stringをbyteに変換する
    Public Declare Function StrtoByte Lib "Nclnet" (ByVal Str1 As String, ByVal n As Short, ByRef Str2 As Byte) As Boolean
    '各ステートメント
    '設定モジュール
    Public Declare Function GetPcbadm0 Lib "Nclnet" (ByVal Filedata As Kanri_File, ByRef Kubun As Kanri_Master) As Boolean


    ''' <summary>
    ''' Takes the managed Kanri_LandS type directly and fills one record, without the conversion
    ''' step the array wrappers use.
    ''' </summary>
    Public Declare Function GetPcbadm859 Lib "Nclnet" (ByVal Filedata() As Kanri_File, ByRef Kubun As Kanri_LandS) As Boolean

    '選択用の新規モジュール
    Public Function SCplygof(ByVal off As Integer, ByRef Intbl() As Integer, ByRef Outbl() As Integer) As Integer
        ' Intbl and Outbl are handed on by reference, so PSCplygof can change the caller's arrays.
        SCplygof = Declare_Nclstd.PSCplygof(off, Intbl, Outbl)
    End Function

    '複数件取得用のモジュール
    Private Declare Function GetPcbadm3 Lib "Nclnet" (ByVal Filedata() As Kanri_File, ByRef Kubun As Kanri_Line_Declare) As Boolean

    Public Function GetPcbadm3(ByVal Filedata() As Kanri_File, ByRef Kubun() As Kanri_Line) As Boolean
        ' VB sizes arrays by upper bound, so the buffer has one more element than Kubun. An empty
        ' Kubun still gives one element, and a Nothing Kubun throws.
        Dim localkanri(Kubun.GetLength(0)) As Kanri_Line_Declare

        ' Only the buffer's first element is passed by reference. ToManagedData then copies the
        ' whole buffer into Kubun whatever the native call returned.
        GetPcbadm3 = GetPcbadm3(Filedata, localkanri(0))
        ToManagedData(localkanri, Kubun)

    End Function

    ''' <summary>
    ''' Same pattern as GetPcbadm3. Kanri_LandD_Declare is shared with 830 and 857, LandS with 178
    ''' and 844, LandK with 263 and 860, and HoleK with 835, 847 and 867. A layout change affects
    ''' every entry in its group.
    ''' </summary>
    Private Declare Function GetPcbadm8 Lib "Nclnet" (ByVal Filedata() As Kanri_File, ByRef Kubun As Kanri_LandD_Declare) As Boolean

    ''' <summary>
    ''' This public function and the private Declare above share the name GetPcbadm8 and differ only
    ''' in their second parameter's type.
    ''' </summary>
    Public Function GetPcbadm8(ByVal Filedata() As Kanri_File, ByRef Kubun() As Kanri_LandD) As Boolean
        ' Worked size: a three-element Kubun has a length of 3, so the buffer here holds indices 0
        ' to 3, which is four Kanri_LandD_Declare elements.
        Dim localkanri(Kubun.GetLength(0)) As Kanri_LandD_Declare

        ' The second argument is a single Kanri_LandD_Declare, not an array, so overload
        ' resolution picks the private Declare. This line is a native call, not recursion.
        GetPcbadm8 = GetPcbadm8(Filedata, localkanri(0))
        ToManagedData(localkanri, Kubun)

    End Function

    Private Declare Function GetPcbadm178 Lib "Nclnet" (ByVal Filedata() As Kanri_File, ByRef Kubun As Kanri_LandS_Declare) As Boolean

    ''' <summary>
    ''' Unlike GetPcbadm859, which fills one Kanri_LandS directly, this takes an array and goes
    ''' through a Kanri_LandS_Declare buffer.
    ''' </summary>
    Public Function GetPcbadm178(ByVal Filedata() As Kanri_File, ByRef Kubun() As Kanri_LandS) As Boolean
        Dim localkanri(Kubun.GetLength(0)) As Kanri_LandS_Declare

        GetPcbadm178 = GetPcbadm178(Filedata, localkanri(0))
        ToManagedData(localkanri, Kubun)

    End Function

    Private Declare Function GetPcbadm263 Lib "Nclnet" (ByVal Filedata() As Kanri_File, ByRef Kubun As Kanri_LandK_Declare) As Boolean

    ''' <summary>
    ''' Only Kubun's length matters on entry. It decides how large a buffer the native side
    ''' receives.
    ''' </summary>
    Public Function GetPcbadm263(ByVal Filedata() As Kanri_File, ByRef Kubun() As Kanri_LandK) As Boolean
        Dim localkanri(Kubun.GetLength(0)) As Kanri_LandK_Declare

        ' Renaming either the Declare or this wrapper would break the shared name that lets this
        ' line reach the native function.
        GetPcbadm263 = GetPcbadm263(Filedata, localkanri(0))
        ToManagedData(localkanri, Kubun)

    End Function


    Private Declare Function GetPcbadm830 Lib "Nclnet" (ByVal Filedata() As Kanri_File, ByRef Kubun As Kanri_LandD_Declare) As Boolean

    Public Function GetPcbadm830(ByVal Filedata() As Kanri_File, ByRef Kubun() As Kanri_LandD) As Boolean
        Dim localkanri(Kubun.GetLength(0)) As Kanri_LandD_Declare

        ' The function's result comes only from the native call. The ToManagedData call that
        ' follows does not change it.
        GetPcbadm830 = GetPcbadm830(Filedata, localkanri(0))
        ToManagedData(localkanri, Kubun)

    End Function


    Private Declare Function GetPcbadm835 Lib "Nclnet" (ByVal Filedata() As Kanri_File, ByRef Kubun As Kanri_HoleK_Declare) As Boolean

    Public Function GetPcbadm835(ByVal Filedata() As Kanri_File, ByRef Kubun() As Kanri_HoleK) As Boolean
        Dim localkanri(Kubun.GetLength(0)) As Kanri_HoleK_Declare

        ' The native Boolean is stored before the copy back into Kubun, so a False result does not
        ' skip that copy.
        GetPcbadm835 = GetPcbadm835(Filedata, localkanri(0))
        ToManagedData(localkanri, Kubun)

    End Function

    Private Declare Function GetPcbadm844 Lib "Nclnet" (ByVal Filedata() As Kanri_File, ByRef Kubun As Kanri_LandS_Declare) As Boolean

    Public Function GetPcbadm844(ByVal Filedata() As Kanri_File, ByRef Kubun() As Kanri_LandS) As Boolean
        ' This is the second entry that reads the Kanri_LandS_Declare layout, together with
        ' GetPcbadm178.
        Dim localkanri(Kubun.GetLength(0)) As Kanri_LandS_Declare

        GetPcbadm844 = GetPcbadm844(Filedata, localkanri(0))
        ToManagedData(localkanri, Kubun)

    End Function

    Private Declare Function GetPcbadm847 Lib "Nclnet" (ByVal Filedata() As Kanri_File, ByRef Kubun As Kanri_HoleK_Declare) As Boolean

    Public Function GetPcbadm847(ByVal Filedata() As Kanri_File, ByRef Kubun() As Kanri_HoleK) As Boolean
        Dim localkanri(Kubun.GetLength(0)) As Kanri_HoleK_Declare

        ' Like every wrapper here, this uses the same buffer-first-element call as GetPcbadm835
        ' and GetPcbadm867 with the HoleK types.
        GetPcbadm847 = GetPcbadm847(Filedata, localkanri(0))
        ToManagedData(localkanri, Kubun)

    End Function

    Private Declare Function GetPcbadm857 Lib "Nclnet" (ByVal Filedata() As Kanri_File, ByRef Kubun As Kanri_LandD_Declare) As Boolean

    Public Function GetPcbadm857(ByVal Filedata() As Kanri_File, ByRef Kubun() As Kanri_LandD) As Boolean
        Dim localkanri(Kubun.GetLength(0)) As Kanri_LandD_Declare

        GetPcbadm857 = GetPcbadm857(Filedata, localkanri(0))
        ToManagedData(localkanri, Kubun)

    End Function

    Private Declare Function GetPcbadm860 Lib "Nclnet" (ByVal Filedata() As Kanri_File, ByRef Kubun As Kanri_LandK_Declare) As Boolean

    ''' <summary>
    ''' If Kubun has more elements, the buffer grows to match. The native side gets no separate
    ''' count argument.
    ''' </summary>
    Public Function GetPcbadm860(ByVal Filedata() As Kanri_File, ByRef Kubun() As Kanri_LandK) As Boolean
        Dim localkanri(Kubun.GetLength(0)) As Kanri_LandK_Declare

        GetPcbadm860 = GetPcbadm860(Filedata, localkanri(0))
        ToManagedData(localkanri, Kubun)

    End Function

    Private Declare Function GetPcbadm867 Lib "Nclnet" (ByVal Filedata() As Kanri_File, ByRef Kubun As Kanri_HoleK_Declare) As Boolean

    Public Function GetPcbadm867(ByVal Filedata() As Kanri_File, ByRef Kubun() As Kanri_HoleK) As Boolean
        Dim localkanri(Kubun.GetLength(0)) As Kanri_HoleK_Declare

        GetPcbadm867 = GetPcbadm867(Filedata, localkanri(0))
        ToManagedData(localkanri, Kubun)

    End Function
    ''' <summary>
    ''' No other entry in this module uses Kanri_Kantuu_Declare, so only GetPcbadm852's native
    ''' layout must match it.
    ''' </summary>
    Private Declare Function GetPcbadm852 Lib "Nclnet" (ByVal Filedata() As Kanri_File, ByRef Kubun As Kanri_Kantuu_Declare) As Boolean

    Public Function GetPcbadm852(ByVal Filedata() As Kanri_File, ByRef Kubun() As Kanri_Kantuu) As Boolean
        Dim localkanri(Kubun.GetLength(0)) As Kanri_Kantuu_Declare

        GetPcbadm852 = GetPcbadm852(Filedata, localkanri(0))
        ToManagedData(localkanri, Kubun)

    End Function
    ''' <summary>
    ''' Kanri_Kasi_Declare likewise has only this single native entry in the module.
    ''' </summary>
    Private Declare Function GetPcbadm1 Lib "Nclnet" (ByVal Filedata() As Kanri_File, ByRef Kubun As Kanri_Kasi_Declare) As Boolean

    Public Function GetPcbadm1(ByVal Filedata() As Kanri_File, ByRef Kubun() As Kanri_Kasi) As Boolean
        Dim localkanri(Kubun.GetLength(0)) As Kanri_Kasi_Declare

        ' The buffer is passed through its first element only, as in every other wrapper here.
        GetPcbadm1 = GetPcbadm1(Filedata, localkanri(0))
        ToManagedData(localkanri, Kubun)

    End Function

End Module
