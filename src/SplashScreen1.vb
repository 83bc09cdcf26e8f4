Partial Public NotInheritable Class SplashScreen1

#Region "アセンブリ情報"

    'すべてのアセンブリ情報は、SplashScreen のプロジェクト プロパティを使用して
    '設定する必要があります ([プロジェクト] メニューの [プロパティ])。

#End Region

    ''' <summary>
    ''' Replaces the designer's fixed text with the assembly's Major.Minor.Build.Revision, so the
    ''' splash always matches the build.
    ''' </summary>
    Private Sub SplashScreen1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'バージョン情報をアセンブリ情報から取得する
        Me.Version.Text = "Ver." & My.Application.Info.Version.Major & "." & _
                          My.Application.Info.Version.Minor & "." & _
                          My.Application.Info.Version.Build & "." & _
                          My.Application.Info.Version.Revision
    End Sub

End Class
