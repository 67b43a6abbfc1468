' Keeps application-wide values in one module so any code in the program can read and write them
' without passing them around. Nothing here computes, checks or orders anything: each property
' simply returns what it was last given, for the life of the process. The private fields back the
' four explicit properties, while the other members are auto-properties.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports Common.LOGIN_MODULE
Imports Common.USER_MODULE

Module CF_Datas

    '***************************************************
    '　関数名　：USERデータベース用公開変数
    '***************************************************
    Public Property M_USER_SW As Short
    Public Property MUSER_MASK_SW As Short
    Public Property TASK_PASS As String

    ''' <summary>
    ''' Has no setter, so outside code can only read it; a saved copy goes through USERS_OLD
    ''' instead.
    ''' </summary>
    Public ReadOnly Property USERS As USER


    '***************************************************
    '　関数名　：USERデータベース用非公開変数
    '***************************************************
    Private _PARA_WAIT_SW As Short
    Private _USERS_OLD As USER
    Private _TASKS_OLD As Short
    ''' <summary>
    ''' Starts as Nothing, so PD_NAME returns Nothing until it is first assigned.
    ''' </summary>
    Private _PD_NAME As String


#Region " USERデータベース用プロパティー "

    '***************************************************
    '   プロパティー名　：USERS_OLD
    '   戻り値　　　　　：退避用起動ソフト名を戻します
    '    処理内容　　　　：退避用起動ソフト名を設定します
    '***************************************************
    Public Property USERS_OLD() As USER
        Get
            Return _USERS_OLD
        End Get
        Set(ByVal value As USER)
            ' Stores the value as given, without any check against USERS.
            _USERS_OLD = value
        End Set
    End Property

    '***************************************************
    '   プロパティー名　：TASKS_OLD
    '   戻り値　　　　　：退避用起動ソフト数を戻します
    '    処理内容　　　　：退避用起動ソフト数を設定します
    '***************************************************
    Public Property TASKS_OLD() As Short
        Get
            Return _TASKS_OLD
        End Get
        Set(ByVal value As Short)
            ' Any Short is accepted, including negative values.
            _TASKS_OLD = value
        End Set
    End Property

    '***************************************************
    '   プロパティー名　：PD_NAME
    '   戻り値　　　　　：生産台名を戻します
    '    処理内容　　　　：生産台名を設定します
    '***************************************************
    Public Property PD_NAME() As String
        Get
            Return _PD_NAME
        End Get
        Set(ByVal value As String)
            _PD_NAME = value
        End Set
    End Property

    '***************************************************
    '   プロパティー名　：PARA_WAIT_SW
    '   戻り値　　　　　：PARA WAITフラッグを戻します
    '    処理内容　　　　：PARA WAITフラッグを設定します
    '***************************************************
    Public Property PARA_WAIT_SW() As Short
        Get
            Return _PARA_WAIT_SW
        End Get
        Set(ByVal value As Short)
            _PARA_WAIT_SW = value
        End Set
    End Property
#End Region

End Module
