Namespace Global.AWSvcMain
    ''' <summary>
    ''' Stock of master bill numbers (TsMBLCode). AddCode puts every number from one code to another
    ''' into the stock, each once per code type.
    ''' </summary>
    Public Class TsMBLCode
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>CodeType of air waybill numbers: the last digit checks the serial before it (mod 7).</summary>
        Public Const CodeTypeAirWaybill As Integer = 1

        Public Sub New()
            MyBase.New("TsMBLCode", "MBLCodeID")
        End Sub

        Public Property MBLCodeID As Integer
        Public Property MBLCode As String = ""
        Public Property CodeType As Integer
        Public Property DepartmentNo As String = ""
        Public Property CarrierNo As String = ""
        Public Property WareHouseNo As String = ""
        Public Property UseFlag As Integer
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String = ""

        ''' <summary>
        ''' Adds the numbers from strFrom to strTo (same prefix, same count of digits after it) that the
        ''' stock of this code type does not hold yet. For air waybills the serial is all digits but the
        ''' last, and each number ends in its serial mod 7.
        ''' </summary>
        Public Function AddCode(ByVal strFrom As String, ByVal strTo As String) As Boolean
            ErrorMessage = ""
            strFrom = Trim(strFrom & "") : strTo = Trim(strTo & "")
            If strFrom.Length = 0 OrElse strTo.Length = 0 Then ErrorMessage = "起始号和结束号不能为空" : Return False
            Dim strPrefix As String = "", strFromNo As String = "", strToPrefix As String = "", strToNo As String = ""
            If Not SplitCode(strFrom, strPrefix, strFromNo) OrElse Not SplitCode(strTo, strToPrefix, strToNo) OrElse
               String.Compare(strPrefix, strToPrefix, True) <> 0 OrElse strFromNo.Length <> strToNo.Length Then
                ErrorMessage = "起始号和结束号的格式不一致" : Return False
            End If
            Dim bAir As Boolean = (CodeType = CodeTypeAirWaybill)
            If bAir Then
                If strFromNo.Length < 2 Then ErrorMessage = "空运主单号至少两位数字" : Return False
                strFromNo = strFromNo.Substring(0, strFromNo.Length - 1)
                strToNo = strToNo.Substring(0, strToNo.Length - 1)
            End If
            Dim lFrom As Long = CLng(strFromNo), lTo As Long = CLng(strToNo)
            If lFrom > lTo Then ErrorMessage = "起始号不能大于结束号" : Return False
            Dim strPerson As String = m_objService.LG_GetParaStr(AWSysBase.SysConst.SysParaID_Emp)
            Try
                For lNo As Long = lFrom To lTo
                    Dim strCode As String = strPrefix & lNo.ToString().PadLeft(strFromNo.Length, "0"c)
                    If bAir Then strCode &= CStr(lNo Mod 7)
                    m_objService.DB_CmdTable("Insert Into TsMBLCode (MBLCode, CodeType, DepartmentNo, CarrierNo, WareHouseNo, UseFlag, MakingDate, MakingPersonNo) " &
                        "Select ?, ?, ?, ?, ?, 0, ?, ? Where Not Exists (Select 1 From TsMBLCode Where MBLCode=? And CodeType=?)",
                        strCode, CodeType, DepartmentNo & "", CarrierNo & "", WareHouseNo & "", Now, strPerson, strCode, CodeType)
                Next
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return False
            End Try
            Return True
        End Function

        ''' <summary>A code as its prefix and the digits it ends in; False when it ends in none.</summary>
        Private Shared Function SplitCode(ByVal strCode As String, ByRef strPrefix As String, ByRef strNo As String) As Boolean
            Dim i As Integer = strCode.Length
            Do While i > 0 AndAlso Char.IsDigit(strCode(i - 1))
                i -= 1
            Loop
            strPrefix = strCode.Substring(0, i)
            strNo = strCode.Substring(i)
            Return strNo.Length > 0 AndAlso strNo.Length <= 18
        End Function
    End Class
End Namespace
