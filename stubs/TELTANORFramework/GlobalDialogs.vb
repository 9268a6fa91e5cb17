' Stand-in for the outside TELTANOR framework (TELTANORSystem.GUI.GlobalDialogs): the about box.
Imports TELTANORSystem.TELTANORNetBase

Namespace TELTANORSystem.GUI.GlobalDialogs
    Public NotInheritable Class TELTANORAbout
        Private Sub New()
        End Sub

        ''' <summary>Shows an about box with the program's name.</summary>
        Public Shared Sub LaunchAbout()
            Dim f As New Form With {.Name = "frmTELTANORAbout", .Text = "About " & ApplicationFriendlyName, .Width = 360, .Height = 160,
                                    .FormBorderStyle = FormBorderStyle.FixedDialog, .StartPosition = FormStartPosition.CenterParent, .MaximizeBox = False, .MinimizeBox = False}
            f.Controls.Add(New Label With {.Name = "lblProduct", .Text = ApplicationFriendlyName, .Dock = DockStyle.Top, .Height = 50,
                                           .Font = New Font(f.Font.FontFamily, 12, FontStyle.Bold), .TextAlign = ContentAlignment.MiddleCenter})
            Dim ok As New Button With {.Name = "btnOK", .Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Bottom}
            f.Controls.Add(ok)
            f.AcceptButton = ok
            f.ShowDialog()
            f.Dispose()
        End Sub
    End Class
End Namespace
