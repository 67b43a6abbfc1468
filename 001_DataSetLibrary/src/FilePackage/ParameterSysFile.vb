' Exposes application settings and key-action data as a parameter file. ParameterSysFile stores no
' values itself: its properties read and write Config.SysVal. Load builds Config from App.Config
' and Action from KeyAction in the settings directory, and Save writes both back. Loading also
' fills blank side and remarks labels and registers them as ResourceGetter replacements, and
' setting LANGUAGE switches the resource and UI culture. _ParameterSysFile is a field-backed
' variant with its own copy constructor and builder.
Imports System.Threading
Imports System.Globalization
Imports DataSetLibrary.BaseFiles
Imports Common


Namespace FilePackage
    Public Class ParameterSysFile
        Inherits ParameterFile

#Region " メンバー"
        Public Config As CustomSections = Nothing
        Public Action As CommandData = Nothing
#End Region

#Region "プロパティ"
        Public Property SILKPOS() As Short
            Get
                Return CType(Me.Config.SysVal.SILKPOS, Integer)
            End Get
            Set(ByVal value As Short)
                Me.Config.SysVal.SILKPOS = value
            End Set
        End Property

        Public Property RECENTFILES() As String()

            Get
                ' Builds a new four-element array from SysVal entries 1 to 4 on each call, so
                ' writing into the returned array leaves Config unchanged.
                Dim results(3) As String

                For pt As Integer = 0 To 3
                    results(pt) = Me.Config.SysVal(pt + 1)
                Next

                Return results
            End Get

            Set(ByVal value As String())
            End Set

        End Property

        Public Property C_DISP_SORT() As Short
            Get
                Return CType(Me.Config.SysVal().C_DISP_SORT, Integer)
            End Get
            Set(ByVal value As Short)
                Me.Config.SysVal().C_DISP_SORT = value
            End Set
        End Property

        Public Property LANGUAGE() As Short
            Get
                Return CType(Me.Config.SysVal().LANGUAGE, Integer)
            End Get
            Set(ByVal value As Short)
                Me.Config.SysVal().LANGUAGE = value
                ' 0 selects ja-JP, 1 selects en-US, and any other value, such as 2 or -1, selects
                ' zh-Hans. The UI culture changes only on the calling thread.
                Dim r As ResourceGetter = ResourceGetter.Instance
                If (value = 0) Then
                    r.SetCulture("ja-JP")
                    Thread.CurrentThread.CurrentUICulture = New CultureInfo("ja-JP")
                ElseIf (value = 1) Then
                    r.SetCulture("en-US")
                    Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
                Else
                    r.SetCulture("zh-Hans")
                    Thread.CurrentThread.CurrentUICulture = New CultureInfo("zh-Hans")
                End If
            End Set
        End Property


        Public Property MGRIP() As Integer
            Get
                Return Me.Config.SysVal.MGRIP
            End Get
            Set(ByVal value As Integer)
                Me.Config.SysVal.MGRIP = value
            End Set
        End Property
#End Region

#Region "メソッド"
        Sub New()
            ' KeyAction is loaded before App.Config, both from PathUtility.SettingDir. Exceptions
            ' from LoadA are not caught here, unlike those inside Load(filename).
            Me.LoadA(PathUtility.SettingDir & "KeyAction")
            Me.Load(PathUtility.SettingDir & "App.Config")
        End Sub

        Public Overrides Function Load() As Boolean

            Me.LoadA(PathUtility.SettingDir & "KeyAction")
            Return Me.Load(PathUtility.SettingDir & "App.Config")
        End Function

        Public Overrides Function Load(ByRef filename As String) As Boolean

            Try

                ' Config is replaced only when CustomSections construction succeeds. Any exception
                ' while reading or applying the settings makes Load return False.
                Me.Config = New CustomSections(filename)

                ' Blank labels get default Japanese text before being registered below as
                ' replacements for the [ASide], [BSide] and [Remarks] placeholders.
                If Me.Config.Custom().ASide = "" Then
                    Me.Config.Custom().ASide = "A面"
                End If
                If Me.Config.Custom().BSide = "" Then
                    Me.Config.Custom().BSide = "B面"
                End If
                If Me.Config.Custom().Remarks = "" Then
                    Me.Config.Custom().Remarks = "備考"
                End If

                Dim r As ResourceGetter = ResourceGetter.Instance
                r.SetReplace("[ASide]", Me.Config.Custom().ASide)
                r.SetReplace("[BSide]", Me.Config.Custom().BSide)
                r.SetReplace("[Remarks]", Me.Config.Custom().Remarks)

            Catch ex As Exception
                Return False
            End Try

            Return True
        End Function

        Public Function LoadA(ByVal filename As String) As Boolean

            ' There is no Try here, so a failure in CommandData reaches the caller, including the
            ' constructor.
            Me.Action = New CommandData(filename)
        End Function

        Public Overloads Function Save() As Boolean

            ' Config is saved before Action, so if Config.Save throws, Action is not saved and
            ' False is returned.
            Try
                Me.Config.Save()
                Me.Action.Save()
            Catch ex As Exception
                Return False
            End Try

            Return True
        End Function

        Public Overrides Function Save(ByRef filename As String) As Boolean

            ' The filename argument is not used; this overload does the same as Save().
            Try
                Me.Config.Save()
                Me.Action.Save()
            Catch ex As Exception
                Return False
            End Try

            Return True
        End Function

        Public Overrides Function Clone() As Object
            ' MemberwiseClone is shallow, so the clone shares the same Config and Action objects.
            Return Me.MemberwiseClone()
        End Function

        Public Overrides Function CreateBuilder() As FileBuilder
            ' No builder is supplied; this type is read and written through its Load and Save
            ' overrides.
            Return Nothing
        End Function

#End Region

    End Class
    Public Class _ParameterSysFile
        Inherits ParameterFile


#Region "フィールド"
        Private _SILKPOS As Short
        Private _RECENTFILES(3) As String
        Private _C_DISP_SORT As Short
        Private _LANGUAGE As Short

#End Region

#Region "プロパティ"
        Public Property SILKPOS() As Short
            Get
                Return Me._SILKPOS
            End Get
            Set(ByVal Value As Short)
                Me._SILKPOS = Value
            End Set
        End Property

        Public Property RECENTFILES() As String()
            Get
                Return Me._RECENTFILES
            End Get
            Set(ByVal Value As String())
                Me._RECENTFILES = Value
            End Set
        End Property

        Public Property C_DISP_SORT() As Short
            Get
                Return Me._C_DISP_SORT
            End Get
            Set(ByVal Value As Short)
                Me._C_DISP_SORT = Value
            End Set
        End Property

        ''' <summary>
        ''' Uses the same value-to-culture mapping as ParameterSysFile.LANGUAGE, but only
        ''' ResourceGetter's culture changes; the thread's UI culture is left as it is.
        ''' </summary>
        Public Property LANGUAGE() As Short
            Get
                Return Me._LANGUAGE
            End Get
            Set(ByVal Value As Short)
                Me._LANGUAGE = Value
                Dim r As ResourceGetter = ResourceGetter.Instance
                If (Value = 0) Then
                    r.SetCulture("ja-JP")
                ElseIf (Value = 1) Then
                    r.SetCulture("en-US")
                Else
                    r.SetCulture("zh-Hans")
                End If
            End Set
        End Property

#End Region

#Region "メソッド"
        Sub New()
            Me._SILKPOS = 0
            For i As Integer = 0 To Me._RECENTFILES.Length - 1
                Me._RECENTFILES(i) = ""
            Next
            Me._C_DISP_SORT = 0
            Me._LANGUAGE = 0

        End Sub

        ''' <summary>
        ''' Copies each recent-file entry into this object's own four-element array instead of
        ''' sharing the source array. The loop bound is the source array's length.
        ''' </summary>
        Protected Sub New(ByRef myObject As _ParameterSysFile)
            Me._SILKPOS = myObject._SILKPOS
            For i As Integer = 0 To myObject._RECENTFILES.Length - 1
                Me._RECENTFILES(i) = myObject._RECENTFILES(i)
            Next
            Me._C_DISP_SORT = myObject._C_DISP_SORT
            Me._LANGUAGE = myObject._LANGUAGE
        End Sub

        Public Overrides Function Clone() As Object
            Return New _ParameterSysFile(Me)
        End Function

        Public Overrides Function CreateBuilder() As FileBuilder
            Return New ParameterSysFileBuilder
        End Function

#End Region


    End Class

End Namespace
