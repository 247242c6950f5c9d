' Shows a fixed table describing the layout of a product barcode and, on request, streams a text
' file of sample barcode records. On each load the page builds the thirteen-row layout table in
' getData, gives the list control a caption string that matches its columns, and binds the table.
' The download button bypasses normal page output and writes 101 '@'-separated lines as an
' attachment. All content comes from literals in the code.
Imports System.Web.UI
Imports AWSysBase.modBaseForWeb
Imports AWSysPrevlige.clsSecurity
Imports AWSysBase.modBase
Imports System.IO

Partial Public Class TMSABarCodeList
    Inherits AWWebSvrCtl.SysPageBase
    Public m_Test As String = "just do it"

    Public [type] As Integer
    Public strCaption As String
    Public lType As Integer

    Public strDepNo As String
    ''' <summary>
    ''' Runs on every request, postbacks included, so the layout table is rebuilt and rebound each
    ''' time.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        strDepNo = G_objService.LG_GetParaStr(100)
 
        ' The comma-separated entries name the columns built in getData, in the same order, and
        ' each is followed by a bracketed value.
        strCaption = "码位序号[1000/2],位数[1000/2],起始位[1400/2],代表意义[1800/2],说明[6000/2],是否自动编号[13000/2]"

        Ctllistview1.CaptionString = strCaption

        Dim t1 As System.Data.DataTable = getData()
        Ctllistview1.SetData(t1, False)
        Ctllistview1.DoNewUpdate = 768
    End Sub

    Private Sub btnDownLoad_ServerClick(sender As Object, e As EventArgs) Handles btnDownLoad.ServerClick
        ' Clearing the response and turning off buffering sends the lines to the client as they
        ' are written. The file name is twelve digits of the current time, from year through
        ' second.
        Response.Clear()
        Response.Buffer = False
        Response.ContentType = "application/octet-stream"
        Response.AppendHeader("content-disposition", "attachment;filename=" + Format(Now(), "yyMMddHHmmss") + ".txt;")
    
        Dim i As Integer = 0
        ' Runs 101 times, with i from 0 to 100, so the file holds 101 records.
        For i = 0 To 100 Step 1
            Dim strA As String = ""
            strA = "5" + "@" + "81533074" + "@" + "000010" + "@" + "82D8BT015ZZBT6AH"
            ' Left-pads i to four digits directly after the last fixed field: 7 gives 0007, 42
            ' gives 0042 and 100 gives 0100. No value with four or more digits is reached by this
            ' loop.
            Select Case Len(CStr(i))
                Case 1
                    strA &= "000" + CStr(i)
                Case 2
                    strA &= "00" + CStr(i)
                Case 3
                    strA &= "0" + CStr(i)
            End Select
            ' The doubled separator leaves one empty field between the padded counter and the next
            ' value, and each record ends with a line break.
            strA &= "@" + "@" + "20161020" + "@" + "京" + "@" + "200" + vbNewLine

            Response.Write(strA)
        Next
        Response.Flush()
        ' Ending the response here stops the rest of the page from being rendered into the
        ' downloaded file.
        Response.End()
    End Sub

    ''' <summary>
    ''' Builds the layout as rows of strings, one row per code segment, holding its order number,
    ''' width, 1-based start position, meaning, notes and how it is filled. Start positions chain,
    ''' so each start equals the previous start plus the previous width. For example, segment 3
    ''' starts at 3 with width 3, so segment 4 starts at 6. The last segment starts at 18 with width
    ''' 3 and ends at position 20.
    ''' </summary>
    Function getData() As DataTable
        Dim dtCriteria As New DataTable
        dtCriteria.Columns.Add("码位序号", System.Type.GetType("System.String"))
        dtCriteria.Columns.Add("位数", System.Type.GetType("System.String"))
        dtCriteria.Columns.Add("起始位", System.Type.GetType("System.String"))
        dtCriteria.Columns.Add("代表意义", System.Type.GetType("System.String"))
        dtCriteria.Columns.Add("说明", System.Type.GetType("System.String"))
        dtCriteria.Columns.Add("是否自动编号", System.Type.GetType("System.String"))

        Dim i As Integer = 0
        For i = 1 To 13 Step 1
            Dim newrow As DataRow = dtCriteria.NewRow
            ' The row is added before its fields are set. This works because the table holds this
            ' same DataRow object, so the later assignments appear in it.
            dtCriteria.Rows.Add(newrow)
            ' Cases 1 to 13 match the loop range exactly, so every row receives all six values.
            Select Case i
                Case 1
                    newrow("码位序号") = "1"
                    newrow("位数") = "1"
                    newrow("起始位") = "1"
                    newrow("代表意义") = "产品大类"
                    newrow("说明") = ""
                    newrow("是否自动编号") = "1"
                Case 2
                    newrow("码位序号") = "2"
                    newrow("位数") = "1"
                    newrow("起始位") = "2"
                    newrow("代表意义") = "大类中的产品小类"
                    newrow("说明") = ""
                    newrow("是否自动编号") = "1"
                Case 3
                    newrow("码位序号") = "3"
                    newrow("位数") = "3"
                    newrow("起始位") = "3"
                    newrow("代表意义") = "产品主型号"
                    newrow("说明") = ""
                    newrow("是否自动编号") = "1"
                Case 4
                    newrow("码位序号") = "4"
                    newrow("位数") = "1"
                    newrow("起始位") = "6"
                    newrow("代表意义") = "产品版本号"
                    newrow("说明") = ""
                    newrow("是否自动编号") = "1"
                Case 5
                    newrow("码位序号") = "5"
                    newrow("位数") = "1"
                    newrow("起始位") = "7"
                    newrow("代表意义") = "产品用途"
                    newrow("说明") = ""
                    newrow("是否自动编号") = "打印时选择"
                Case 6
                    newrow("码位序号") = "6"
                    newrow("位数") = "2"
                    newrow("起始位") = "8"
                    newrow("代表意义") = "流通特征"
                    newrow("说明") = "目前仅存入颜色（2位，每位按0-9，A-Z循环，但不含O,I）"
                    newrow("是否自动编号") = "1"
                Case 7
                    newrow("码位序号") = "7"
                    newrow("位数") = "2"
                    newrow("起始位") = "10"
                    newrow("代表意义") = "生产特征"
                    newrow("说明") = "成品为00"
                    newrow("是否自动编号") = "打印时选择"
                Case 8
                    newrow("码位序号") = "8"
                    newrow("位数") = "2"
                    newrow("起始位") = "12"
                    newrow("代表意义") = "线体特征"
                    newrow("说明") = "工厂+生产线（2位，每位按0-9，A-Z循环，但不含O,I）"
                    newrow("是否自动编号") = "打印时选择"
                Case 9
                    newrow("码位序号") = "9"
                    newrow("位数") = "1"
                    newrow("起始位") = "14"
                    newrow("代表意义") = "生产日期-年"
                    newrow("说明") = "生产日期-年（1位，2010年为0，每位按0-9，A-Z循环，但不含O,I）"
                    newrow("是否自动编号") = "打印时选择日期后分拆年份"
                Case 10
                    newrow("码位序号") = "10"
                    newrow("位数") = "1"
                    newrow("起始位") = "15"
                    newrow("代表意义") = "生产日期-月"
                    newrow("说明") = "生产日期-月（1位，每位按0-9，A-C循环）"
                    newrow("是否自动编号") = "打印时选择日期后分拆月份"
                Case 11
                    newrow("码位序号") = "11"
                    newrow("位数") = "1"
                    newrow("起始位") = "16"
                    newrow("代表意义") = "生产日期-日"
                    newrow("说明") = "生产日期-日（1位，每位按1-9，A-Z循环，但不含O,I）"
                    newrow("是否自动编号") = "打印时选择日期后分拆日"
                Case 12
                    newrow("码位序号") = "12"
                    newrow("位数") = "1"
                    newrow("起始位") = "17"
                    newrow("代表意义") = "顺序号-类型"
                    newrow("说明") = "产品等级及产品返修类型"
                    newrow("是否自动编号") = "打印时选择此类型后确定，正常产品无此位,选择项为0."
                Case 13
                    newrow("码位序号") = "13"
                    newrow("位数") = "3"
                    newrow("起始位") = "18"
                    newrow("代表意义") = "顺序号-流水码"
                    newrow("说明") = "根据前一位选择结果确定流水号"
                    newrow("是否自动编号") = "上面选择类型为0，前一位无，将前一位加本位开始的3位一起的4位流水码；否则为前一位内容+从本位开始的3位流水码（按型号+生产日期单独流水）。"
            End Select
        Next

        Return dtCriteria
    End Function

End Class
