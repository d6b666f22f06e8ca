Imports System.IO

Public Class clsExcel


    ''' <summary>
    ''' Nothing happens if the save dialog is cancelled.
    ''' </summary>
    Public Sub createExcelFromGrid(ByRef GRID As Xceed.Grid.GridControl)

        Dim sfd As New SaveFileDialog

        sfd.Filter = "XML Spreadsheet (*.xml)|*.xml"

        If (sfd.ShowDialog() = DialogResult.OK) Then

            Dim oExcelExporter As Xceed.Grid.Exporting.ExcelExporter = New Xceed.Grid.Exporting.ExcelExporter
            oExcelExporter.IncludeColumnHeaders = True
            oExcelExporter.ColumnHeaderStyle = New Xceed.Grid.Exporting.ExcelStyle(Color.White, Color.Black, New Font(GRID.Font, FontStyle.Bold), ContentAlignment.BottomLeft)
            oExcelExporter.GridLineColor = Color.DarkGray
            oExcelExporter.IncludeDetailGrids = True
            oExcelExporter.IncludeGridStyles = True
            oExcelExporter.RepeatParentData = True
            oExcelExporter.CellDataFormat = Xceed.Grid.Exporting.CellDataFormat.Displayed
            oExcelExporter.Export(GRID, sfd.FileName)

            ' Cells are exported as displayed, so decimal commas from the current culture reach
            ' the file. Every comma followed by a digit in the whole file, markup included,
            ' becomes a dot: "1234,56" becomes "1234.56", and the text "a,1" also becomes "a.1".
            Dim SR As StreamReader = New StreamReader(sfd.FileName)
            ' The rewrite goes to a second file with "2" appended; an existing file of that name
            ' is overwritten.
            Dim SW As StreamWriter = New StreamWriter(sfd.FileName & "2")
            Do While SR.EndOfStream = False
                Dim linea As String = SR.ReadLine
                linea = linea.Replace(",0", ".0")
                linea = linea.Replace(",1", ".1")
                linea = linea.Replace(",2", ".2")
                linea = linea.Replace(",3", ".3")
                linea = linea.Replace(",4", ".4")
                linea = linea.Replace(",5", ".5")
                linea = linea.Replace(",6", ".6")
                linea = linea.Replace(",7", ".7")
                linea = linea.Replace(",8", ".8")
                linea = linea.Replace(",9", ".9")

                SW.WriteLine(linea)
            Loop
            ' Both streams are closed before the delete and move, since open handles block them.
            ' The original is deleted first because File.Move fails when the target exists.
            SW.Close()
            SR.Close()
            System.IO.File.Delete(sfd.FileName)
            System.IO.File.Move(sfd.FileName & "2", sfd.FileName)
            ' Give the users the option, if they want to open it after the Export is done.

            If (System.Windows.Forms.DialogResult.Yes = System.Windows.Forms.MessageBox.Show("Exportación finalizada con éxito." + System.Environment.NewLine + System.Environment.NewLine + "Desa abrir el archivo exportado?", "Exportación OK", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button1)) Then

                ' The user want to open the exported Excel spreadsheet, so
                ' we start it...

                Try

                    ' Opens the file with the application associated with its extension. A failure
                    ' is rethrown with the original as the inner exception.
                    System.Diagnostics.Process.Start(sfd.FileName)
                Catch ex As Exception
                    ' There could be an Exception if no file handler has been associated
                    ' with the OS (which is not an usual case).
                    Throw New System.InvalidOperationException("Un error ocurrió mientras intentaba abrir el archivo " + sfd.FileName + ".  Asegurese que Microsoft Excel esté instalado en su sistema.", ex)
                End Try
            End If

        End If

    End Sub


End Class
