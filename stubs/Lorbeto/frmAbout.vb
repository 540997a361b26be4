' Stand-in for the outside library Lorbeto (frmAbout): the About box.
Namespace Lorbeto

    Public Class frmAbout

        Private mLog As SJVars.clsLog

        Public Sub New(ByVal cLog As SJVars.clsLog)
            InitializeComponent()
            mLog = cLog
        End Sub

        ''' <summary>Hides the donation note.</summary>
        Public Sub HideDonate()
            lblDonate.Visible = False
        End Sub

        Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            Try
                Me.Text = "About " & Application.ProductName
                lblTitle.Text = Application.ProductName
                lblVersion.Text = "Version " & Application.ProductVersion
                lblCompany.Text = Application.CompanyName
            Catch ex As Exception
                mLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Sub

        Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
            Me.Close()
        End Sub

    End Class

End Namespace
