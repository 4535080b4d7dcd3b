' Stand-in for Microsoft.VisualBasic.PowerPacks.Printing.PrintForm, which can't be had here.
' Only the members the program calls: it copies the form's window from the screen, as it shows
' there, and prints the picture through System.Drawing.Printing, to PrintFileName when PrintAction
' asks for a file.
Imports System.ComponentModel
Imports System.Drawing.Printing

Namespace Global.Microsoft.VisualBasic.PowerPacks.Printing

    Public Class PrintForm
        Inherits Component

        Public Enum PrintOption
            CompatibleModeFullWindow = 4
        End Enum

        Private m_Image As Bitmap

        Public Property DocumentName As String = "document"
        Public Property Form As Form
        Public Property PrintAction As PrintAction = PrintAction.PrintToPrinter
        Public Property PrinterSettings As PrinterSettings
        Public Property PrintFileName As String

        Public Sub New(ByVal container As IContainer)
            MyBase.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Sub Print(ByVal printForm As Form, ByVal printFormOption As PrintOption)
            m_Image = New Bitmap(printForm.Width, printForm.Height)
            ' Mono's DrawToBitmap paints only the form's background. Painted first, the picture holds
            ' what the caller has just changed.
            printForm.Refresh()
            Using screen As Graphics = Graphics.FromImage(m_Image)
                screen.CopyFromScreen(printForm.Location, Point.Empty, printForm.Size)
            End Using
            Using document As New PrintDocument()
                document.DocumentName = DocumentName
                If PrinterSettings IsNot Nothing Then document.PrinterSettings = PrinterSettings
                If PrintAction = PrintAction.PrintToFile Then
                    document.PrinterSettings.PrintToFile = True
                    document.PrinterSettings.PrintFileName = PrintFileName
                End If
                AddHandler document.PrintPage, AddressOf PrintPage
                document.Print()
            End Using
            m_Image.Dispose()
        End Sub

        Private Sub PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
            Dim scale As Single = Math.Min(1.0F, Math.Min(e.MarginBounds.Width / CSng(m_Image.Width), e.MarginBounds.Height / CSng(m_Image.Height)))
            e.Graphics.DrawImage(m_Image, e.MarginBounds.Left, e.MarginBounds.Top, m_Image.Width * scale, m_Image.Height * scale)
            e.HasMorePages = False
        End Sub

    End Class

End Namespace
