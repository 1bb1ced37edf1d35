' Shows the standard Windows Forms page setup dialog seeded from a TX Text Control's page size,
' orientation and margins, and writes the user's choices back to that control. The starting paper
' size is found by matching the page size against the default printer's paper list, and
' orientation is derived from the page's width and height. Cancel changes nothing, and any
' exception is reported with one generic message.
Option Strict On
Option Explicit On 
Namespace TXTemplateDesigner
    Public Class PageSetup

        ''' <summary>
        ''' The only public entry point; the caller passes in the editor it wants to change.
        ''' </summary>
        Public Sub ShowDialog(ByVal tx As TXTextControl.TextControl)
            Dim setupDialog As System.Windows.Forms.PageSetupDialog
            Dim par As Boolean
            ' Landscape is inferred rather than stored: a 1100 × 850 page gives True, while a
            ' square or taller page gives False.
            par = (tx.PageSize.Width > tx.PageSize.Height)
            setupDialog = New PageSetupDialog()

            Try
                ' A fresh PageSettings is used, so the dialog starts from the control's values,
                ' not from earlier printer settings.
                setupDialog.PageSettings = New Printing.PageSettings()
                setupDialog.PageSettings.PaperSize = GetTxPaperSize(tx.PageSize, par)
                setupDialog.PageSettings.Landscape = par
                ' Margins are multiplied by 2.54 only when the current region is metric, so a
                ' margin of 100 becomes 254, for the Windows dialog, which reads them as millimetres
                ' there. Mono's dialog converts by itself, so under Mono they are passed unchanged.
                If (Globalization.RegionInfo.CurrentRegion.IsMetric) AndAlso Type.GetType("Mono.Runtime") Is Nothing Then

                    setupDialog.PageSettings.Margins = New Printing.Margins( _
                                                                    CInt(tx.PageMargins.Left * 2.54), _
                                                                    CInt(tx.PageMargins.Right * 2.54), _
                                                                    CInt(tx.PageMargins.Top * 2.54), _
                                                                    CInt(tx.PageMargins.Bottom * 2.54))
                Else

                    setupDialog.PageSettings.Margins = New Printing.Margins( _
                                                     tx.PageMargins.Left, _
                                                     tx.PageMargins.Right, _
                                                     tx.PageMargins.Top, _
                                                     tx.PageMargins.Bottom)
                End If


                ' The control is updated only on OK; any other result leaves size and margins as
                ' they were.
                If setupDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    par = setupDialog.PageSettings.Landscape
                    If par Then
                        ' PaperSize keeps the portrait dimensions, so for landscape they are
                        ' swapped. An 850 × 1100 paper becomes an 1100 × 850 page.
                        tx.PageSize = New System.Drawing.Size(setupDialog.PageSettings.PaperSize.Height, _
                                                              setupDialog.PageSettings.PaperSize.Width)
                    Else
                        tx.PageSize = New System.Drawing.Size(setupDialog.PageSettings.PaperSize.Width, _
                                                              setupDialog.PageSettings.PaperSize.Height)
                    End If

                    tx.PageMargins = _
                        New TXTextControl.PageMargins(setupDialog.PageSettings.Margins.Left, _
                                                      setupDialog.PageSettings.Margins.Top, _
                                                      setupDialog.PageSettings.Margins.Right, _
                                                      setupDialog.PageSettings.Margins.Bottom)
                End If

            Catch ex As Exception
                ' Any exception while setting up, showing or applying the dialog ends up here, and
                ' the control keeps whatever was already assigned.
                MsgBox("Error setting page size or margins.")
            End Try

        End Sub

        ''' <summary>
        ''' Finds the paper size of the default printer that matches the document's page exactly,
        ''' trying the entries in the order the printer lists them.
        ''' </summary>
        Private Function GetTxPaperSize(ByVal DocSize As System.Drawing.Size, ByVal Landscape As Boolean) As System.Drawing.Printing.PaperSize

            Dim pdToUse As System.Drawing.Printing.PrintDocument
            Dim psToUse As System.Drawing.Printing.PaperSize

            pdToUse = New System.Drawing.Printing.PrintDocument()

            If Landscape Then
                ' The printer list holds papers in portrait form, so a landscape page is turned
                ' upright first. An 1100 × 850 page is searched for as 850 × 1100.
                DocSize = New System.Drawing.Size(DocSize.Height, DocSize.Width)
            End If

            Dim ps As System.Drawing.Printing.PaperSize
            For Each ps In pdToUse.PrinterSettings.PaperSizes
                ' The absolute differences must both be zero, so only an exact match counts, and
                ' the first match ends the loop.
                If Math.Abs(ps.Height - DocSize.Height) = 0 And Math.Abs(ps.Width - DocSize.Width) = 0 Then
                    'ps has exact dimensions of paper
                    psToUse = ps
                    Exit For
                End If
            Next

            ' When no listed paper matches, psToUse is never assigned and Nothing is returned.
            Return psToUse
        End Function
    End Class
End Namespace
