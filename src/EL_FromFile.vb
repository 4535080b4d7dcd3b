' Lets the user pick a log file, shows every line in a text box, and copies the text before each
' line's first tab into EL_FromEE.allELRecords as that record's EventIndex. RecInd counts the
' lines read and FileReadError counts the lines without a tab; both are reset before each pick.
' Once at least one line has been read, EL_Loaded is set and the Print button is enabled. Print
' copies the text box into StringToPrint, and the PrintPage handler draws it one page at a time,
' cutting off what it drew until nothing is left.
Option Strict On
Imports System.IO '.StreamReader
Imports System.Drawing.Printing

Public Class EL_FromFile
    ''' <summary>
    ''' Button4_Click reads this flag; in this file only Button3_Click sets it, and only to True.
    ''' </summary>
    Public EL_Loaded As Boolean = False
    Friend FileReadError As Integer = 0
    ''' <summary>
    ''' Holds both the number of lines read so far and the record index for the next line, so line n
    ''' of the file goes to element n-1.
    ''' </summary>
    Friend RecInd As Integer = 0

    Private Sub EL_FromFile_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = ""
        Label3.Text = ""
        ProgressBar1.Visible = False
        Button4.Enabled = False
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim myStream As Stream = Nothing
        Dim openFileDialog1 As New OpenFileDialog()
        Dim ind As Integer
        Dim tab As String = vbTab

        openFileDialog1.InitialDirectory = "c:\"
        openFileDialog1.Filter = "TORVEDOR Alarm Events Log Files (*.DAL)|*.dal|All Files (*.*)|*.*"
        openFileDialog1.FilterIndex = 1
        openFileDialog1.RestoreDirectory = True

        ' The reset runs before the dialog opens, so a cancelled pick still clears the previous
        ' display and disables Print.
        RecInd = 0
        FileReadError = 0
        Label3.Text = ""
        TextBox1.Text = ""
        Button4.Enabled = False
        Label3.Visible = True

        If openFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Try
                myStream = openFileDialog1.OpenFile()
                If (myStream IsNot Nothing) Then
                    Using sr As New StreamReader(myStream)
                        Dim lineStr As String
                        Do
                            lineStr = sr.ReadLine()
                            If lineStr Is Nothing Then Exit Do
                            TextBox1.AppendText(lineStr & vbNewLine)
                            TextBox1.ScrollToCaret()
                            TextBox1.ForeColor = Color.Black
                            ' For "12<tab>Alarm", InStr returns 3 because it counts from 1, and
                            ' Left(lineStr, 2) gives "12". A line without a tab still advances
                            ' RecInd, so its record element is left unchanged.
                            ind = InStr(lineStr, tab)
                            If ind > 0 Then EL_FromEE.allELRecords(RecInd).EventIndex = Strings.Left(lineStr, ind - 1) Else FileReadError += 1
                            RecInd += 1
                            Label3.Text = RecInd.ToString
                            ' The eleventh tab-less line stops the load. Exit Sub skips the RecInd
                            ' check below, so EL_Loaded and Print are not enabled.
                            If FileReadError > 10 Then
                                MessageBox.Show("Not Supported format of the Events Log File: Log Events Data are missing!" & vbNewLine & _
                                                "Select only file with .DAL extension!Click [OK] to continue.", "System Monitor")
                                If (myStream IsNot Nothing) Then myStream.Close()
                                Exit Sub
                            End If
                        Loop Until lineStr Is Nothing
                    End Using
                End If
            Catch Ex As Exception
                MessageBox.Show("Cannot read file from disk. Original error: " & Ex.Message)
                ' A log read only in part is not marked loaded.
                Exit Sub
            Finally
                If (myStream IsNot Nothing) Then myStream.Close()
            End Try

            ' Print is enabled only after at least one line was read. An empty file leaves
            ' EL_Loaded as it was, because nothing here sets it back to False.
            If RecInd > 0 Then
                EL_Loaded = True
                Button4.Enabled = True
            End If
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        TextBox1.Text = ""
        Label3.Text = ""
        Button4.Enabled = False
        Button3.Enabled = True
        ' Hide keeps the form and EL_Loaded for reuse.
        Hide()
    End Sub

    Dim StringToPrint As String
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, _
            ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
            Handles PrintDocument1.PrintPage
        ' Printing only in "Black"
        Dim CharsPrinted As Integer
        Dim LinesPrinted As Integer

        Dim sf As New StringFormat()
        Dim TextBoxFont As Font = TextBox1.Font
        Dim rectangle As New RectangleF(e.MarginBounds.Left, _
            e.MarginBounds.Top, e.MarginBounds.Width, e.MarginBounds.Height)
        ' The measuring area is one text line shorter than the drawing rectangle.
        Dim Size As New SizeF(e.MarginBounds.Width, _
            e.MarginBounds.Height - TextBoxFont.GetHeight(e.Graphics))

        Dim forPrinting As String

        sf.Trimming = StringTrimming.Word
        Dim floatingArray(3) As Single
        floatingArray(0) = 100
        floatingArray(1) = 100
        floatingArray(2) = 100
        floatingArray(3) = 100
        ' The four stops, 100 units apart, line up the tab-separated fields in columns.
        sf.SetTabStops(0.0F, floatingArray)

        ' CharsPrinted returns how many characters of the remaining text fit the area. For 5000
        ' characters with 1800 fitting, page one draws characters 0 to 1799, StringToPrint keeps
        ' the last 3200, and HasMorePages asks for another page.
        e.Graphics.MeasureString(StringToPrint, TextBoxFont, _
          Size, sf, CharsPrinted, LinesPrinted)
        forPrinting = StringToPrint.Substring(0, CharsPrinted - 0)
        e.Graphics.DrawString(forPrinting, TextBoxFont, Brushes.Black, _
                                  rectangle, sf)

        If CharsPrinted < StringToPrint.Length Then
            StringToPrint = StringToPrint.Substring(CharsPrinted)
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If EL_Loaded = True Then
            ' StringToPrint is refilled from the text box on every print, because the PrintPage
            ' handler uses it up page by page.
            StringToPrint = TextBox1.Text
            PrintDocument1.Print()
        End If
    End Sub

End Class
