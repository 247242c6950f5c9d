' Stands in for Excel driven through COM (Microsoft.Office.Interop.Excel), which can't be had
' here: only the members SvcShowFile calls. A workbook (.xls or .xlsx) is opened with NPOI, and
' saved as HTML by NPOI's ExcelToHtmlConverter (one table per sheet); any other format writes
' the workbook itself. There is no Excel process: Visible, DisplayAlerts and Quit do nothing.
Imports System.IO
Imports NPOI.SS.UserModel

Namespace Global.Microsoft.Office.Interop.Excel
    Public Enum XlFileFormat
        xlHtml = 44
    End Enum

    Public Class Application
        Public Property Visible As Boolean
        Public Property DisplayAlerts As Boolean
        Public ReadOnly Property Workbooks As New Workbooks

        Public Sub Quit()
        End Sub
    End Class

    Public Class Workbooks
        ''' <summary>Opens the workbook file Filename.</summary>
        Public Function Open(ByVal Filename As String) As Workbook
            Using oStream As New FileStream(Filename, FileMode.Open, FileAccess.Read)
                Return New Workbook(WorkbookFactory.Create(oStream))
            End Using
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly m_oBook As IWorkbook

        Friend Sub New(ByVal oBook As IWorkbook)
            m_oBook = oBook
        End Sub

        ''' <summary>Writes the workbook to Filename: as an HTML page for xlHtml, else as a workbook.</summary>
        Public Sub SaveAs(ByVal Filename As Object, ByVal FileFormat As Object)
            Dim strFile As String = CStr(Filename)
            If FileFormat IsNot Nothing AndAlso CInt(FileFormat) = XlFileFormat.xlHtml Then
                Dim oConverter As New NPOI.SS.Converter.ExcelToHtmlConverter()
                oConverter.OutputColumnHeaders = False
                oConverter.OutputRowNumbers = False
                oConverter.ProcessWorkbook(m_oBook)
                oConverter.Document.Save(strFile)
            Else
                Using oStream As New FileStream(strFile, FileMode.Create, FileAccess.Write)
                    m_oBook.Write(oStream)
                End Using
            End If
        End Sub

        Public Sub Close()
            m_oBook.Close()
        End Sub
    End Class
End Namespace
