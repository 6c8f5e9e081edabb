Option Infer On
Option Strict On

Public Class frmInfo

    ''' <summary>
    ''' Closing this window hands its final position back to the main form, so the main form
    ''' reappears wherever the user moved this dialog.
    ''' </summary>
    Private Sub frmInfo_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            With frmHaupt
                .Left = Me.Left
                .Top = Me.Top

                ' The main form is shown and repainted after the position is copied, so it does
                ' not draw first at its old location.
                .Show()
                .Refresh()
            End With
        Catch ex As Exception
            ' Only the stack trace is passed on, not the exception message, and the error is not
            ' shown to the user.
            modFunktionen.DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub


    ''' <summary>
    ''' Fills the product, version and license fields and then the localized captions, all taken
    ''' from Language_Strings_For_InfoUeber by fixed index.
    ''' </summary>
    Private Sub frmInfo_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Try
            'Productname 
            Dim Productname As String
            Productname = "PC-DMIS to Pallet Manager"
            Me.Text = String.Format("Info {0}", Productname)

            LabelProductName.Text = Productname
            LabelVersion.Text = String.Format("Version {0}", My.Application.Info.Version.ToString) & " " & "(" & APPSettings.UsedCPU & ")"
            LabelCopyright.Text = My.Application.Info.Copyright
            LabelCompanyName.Text = My.Application.Info.CompanyName

            lbl_Kunde.Text = LicenseValid.CustomerName
            Lbl_Werk.Text = LicenseValid.Plant
            Lbl_DongleID.Text = LicenseValid.DongleID
            Lbl_Auftragsnummer.Text = LicenseValid.OrderNumber
            Lbl_Lizenzversion.Text = "Version " & (LicenseValid.Version)
            Lbl_Datum.Text = SpracheLizenzDauer()
            lbl_LizenzUmfang.Text = SpracheLizenzVariante()
            Lbl_art.Text = SpracheLizenzArt()

            ' Joins entries 18 to 25 one per line, with an extra blank line after entry 20, giving
            ' eight text lines split into groups of three and five.
            Dim zeile As String = Language_Strings_For_InfoUeber(18) & vbNewLine &
                    Language_Strings_For_InfoUeber(19) & vbNewLine &
                    Language_Strings_For_InfoUeber(20) & vbNewLine & vbNewLine &
                    Language_Strings_For_InfoUeber(21) & vbNewLine &
                    Language_Strings_For_InfoUeber(22) & vbNewLine &
                    Language_Strings_For_InfoUeber(23) & vbNewLine &
                    Language_Strings_For_InfoUeber(24) & vbNewLine &
                    Language_Strings_For_InfoUeber(25)

            lbl_InfosUeber.Text = zeile

            ' Opens at the main form's position, which FormClosed later copies back.
            Me.Left = frmHaupt.Left
            Me.Top = frmHaupt.Top

            ' Replaces the title set above from Productname with localized entry 0.
            Me.Text = Language_Strings_For_InfoUeber(0)
            OKButton.Text = Language_Strings_For_InfoUeber(1)

            grp_Allgemein.Text = Language_Strings_For_InfoUeber(2)
            grp_Lizenzinformationen.Text = Language_Strings_For_InfoUeber(3)

            ' Label numbers do not follow index order: Label5 takes entry 5, and Label2 takes
            ' entry 6.
            Label1.Text = Language_Strings_For_InfoUeber(4)
            Label5.Text = Language_Strings_For_InfoUeber(5)
            Label2.Text = Language_Strings_For_InfoUeber(6)
            Label3.Text = Language_Strings_For_InfoUeber(7)
            Label4.Text = Language_Strings_For_InfoUeber(8)
            Label7.Text = Language_Strings_For_InfoUeber(9)
            Label8.Text = Language_Strings_For_InfoUeber(10)
            Label10.Text = Language_Strings_For_InfoUeber(11)



            Me.Refresh()
        Catch ex As Exception
            modFunktionen.DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    Private Sub OKButton_Click(sender As System.Object, e As System.EventArgs) Handles OKButton.Click
        Try
            Me.Close()
        Catch ex As Exception
            modFunktionen.DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

End Class
