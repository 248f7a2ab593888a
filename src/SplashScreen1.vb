''' <summary>
''' Start-up splash form that closes when its title, version label or layout panel is clicked.
''' </summary>
Public NotInheritable Class SplashScreen1

    ''' <summary>
    ''' The Version label text is the format string, with Major, Minor, Build and Revision as {0} to
    ''' {3}. A malformed placeholder there makes String.Format throw.
    ''' </summary>
    Private Sub SplashScreen1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set up the dialog text at runtime according to the application's assembly information.  

        'Application title
        If My.Application.Info.Title <> "" Then
            ApplicationTitle.Text = My.Application.Info.Title
        Else
            ' Only when the assembly title is empty does the label get the assembly name without
            ' its extension.
            ApplicationTitle.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        ' Format version information using the text in the Version label as a format string.
        ' This allows easy localization by simply changing the label text.
        Version.Text = System.String.Format(Version.Text, My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build, My.Application.Info.Version.Revision)

        ' Copyright info
        Copyright.Text = My.Application.Info.Copyright

    End Sub

    Private Sub Version_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Version.Click
        Me.Close()
    End Sub

    Private Sub ApplicationTitle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplicationTitle.Click
        Me.Close()
    End Sub

    Private Sub MainLayoutPanel_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MainLayoutPanel.MouseClick
        Me.Close()
    End Sub

End Class
