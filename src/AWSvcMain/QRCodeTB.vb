Namespace Global.AWSvcMain
    ''' <summary>A QR code label: made by whom and when, and where and by whom it was used.</summary>
    Public Class QRCodeTB
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            ' Table QRCodeTB, key column QRCodeID; AddCode below writes rows with its own SQL
            ' rather than through the object's save.
            MyBase.New("QRCodeTB", "QRCodeID")
        End Sub

        Public Property QRCodeID As Integer
        Public Property QRCode As String = ""
        Public Property SubCode As String = ""
        Public Property UseFlag As Integer
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String = ""
        Public Property UseDate As Date
        Public Property UsePersonNo As String = ""
        Public Property DepartmentNo As String = ""
        Public Property UseNote As String = ""
        Public Property WareHouseNo As String = ""

        ''' <summary>
        ''' Makes the codes from strFrom to strTo (same prefix, same count of digits after it) for the
        ''' object's department and warehouse, unused; a code already made is not made again.
        ''' </summary>
        Public Function AddCode(ByVal strFrom As String, ByVal strTo As String) As Boolean
            ErrorMessage = ""
            ' Appending "" turns Nothing into "" before trimming, so a missing bound reaches the
            ' empty check instead of throwing.
            strFrom = Trim(strFrom & "") : strTo = Trim(strTo & "")
            If strFrom.Length = 0 OrElse strTo.Length = 0 Then ErrorMessage = "起始号和结束号不能为空" : Return False
            Dim iFrom As Integer = strFrom.Length, iTo As Integer = strTo.Length
            ' Walks back over trailing digits. For "QR0098", iFrom stops at 2, giving prefix "QR"
            ' and number "0098".
            Do While iFrom > 0 AndAlso Char.IsDigit(strFrom(iFrom - 1)) : iFrom -= 1 : Loop
            Do While iTo > 0 AndAlso Char.IsDigit(strTo(iTo - 1)) : iTo -= 1 : Loop
            Dim strPrefix As String = strFrom.Substring(0, iFrom), strFromNo As String = strFrom.Substring(iFrom), strToNo As String = strTo.Substring(iTo)
            ' The limit of 18 digits keeps CLng from overflowing. Equal digit counts and a
            ' case-insensitively equal prefix are required, so "QR0098" to "qr0102" passes and its
            ' codes use the start's prefix "QR".
            If strFromNo.Length = 0 OrElse strFromNo.Length > 18 OrElse strFromNo.Length <> strToNo.Length OrElse
               String.Compare(strPrefix, strTo.Substring(0, iTo), True) <> 0 Then
                ErrorMessage = "起始号和结束号的格式不一致" : Return False
            End If
            Dim lFrom As Long = CLng(strFromNo), lTo As Long = CLng(strToNo)
            If lFrom > lTo Then ErrorMessage = "起始号不能大于结束号" : Return False
            ' The making person is read once and stamped on every inserted code.
            Dim strPerson As String = m_objService.LG_GetParaStr(AWSysBase.SysConst.SysParaID_Emp)
            Try
                For lNo As Long = lFrom To lTo
                    ' Each number is zero-padded to the start's width: 98 to 102 with width 4
                    ' gives QR0098 through QR0102.
                    Dim strCode As String = strPrefix & lNo.ToString().PadLeft(strFromNo.Length, "0"c)
                    ' Not Exists skips a code already in the table, so repeating a range adds only
                    ' the missing codes. Each new row gets UseFlag 0 and this object's
                    ' DepartmentNo and WareHouseNo.
                    m_objService.DB_CmdTable("Insert Into QRCodeTB (QRCode, UseFlag, MakingDate, MakingPersonNo, DepartmentNo, WareHouseNo) " &
                        "Select ?, 0, ?, ?, ?, ? Where Not Exists (Select 1 From QRCodeTB Where QRCode=?)",
                        strCode, Now, strPerson, DepartmentNo & "", WareHouseNo & "", strCode)
                Next
            Catch ex As Exception
                ' An exception stops the loop at the failing code and returns False with its
                ' message.
                ErrorMessage = ex.Message
                Return False
            End Try
            Return True
        End Function
    End Class
End Namespace
