''' <summary>
''' One sale in the printer's tag format (clsPosPrint.DoPrint), which the register also writes to
''' ###_CDISPLAY.DAT: "&lt;TAG&gt; value" lines in the blocks &lt;&lt;HEADER&gt;&gt;, &lt;&lt;MEISAI&gt;&gt; (one per line),
''' &lt;&lt;KAIKEI&gt;&gt; (payments) and &lt;&lt;FOOTER&gt;&gt;. Amounts come back without the file's sign: the file
''' negates a return's amounts and every discount, and the display forms put the signs on themselves.
''' </summary>
Public Class clsFormat

    '取引終了(会計済み: KAIKEI ブロックの預り額が合計に届いた)
    Public m_b取引終了 As Boolean
    'KUBUN (1:売上 2:返品 3:レジマイナス)、一括取消は 999
    Public m_iType As Integer

    ''' <summary>
    ''' Holds every tag found outside a MEISAI block, so tags from HEADER, KAIKEI and FOOTER all
    ''' land here. A later tag with the same name overwrites an earlier one.
    ''' </summary>
    Private m_oHeader As New Dictionary(Of String, String)
    ''' <summary>
    ''' Holds one dictionary per &lt;&lt;MEISAI&gt;&gt; marker, in file order, and the index passed
    ''' to GetMeisai follows that order.
    ''' </summary>
    Private m_oMeisai As New List(Of Dictionary(Of String, String))

    ''' <summary>
    ''' Reads the data; False (with the reason in mMsg) when it holds no sale header.
    ''' </summary>
    Public Function ReadFile(ByVal mData As String, ByRef mMsg As String) As Boolean
        ' Tags that come before any block marker go into the header.
        Dim mBlock As Dictionary(Of String, String) = m_oHeader
        Dim i As Integer
        Dim dAzukari As Decimal = 0

        ' Everything is cleared first, so one instance can be reused for each new file content.
        m_oHeader.Clear()
        m_oMeisai.Clear()
        m_b取引終了 = False
        m_iType = 0
        mMsg = ""
        ' The text is split on LF only. Trim then removes the CR left at the end of CRLF lines.
        For Each mLine As String In mData.Split(ControlChars.Lf)
            mLine = mLine.Trim()
            If mLine = "<<MEISAI>>" Then
                mBlock = New Dictionary(Of String, String)
                m_oMeisai.Add(mBlock)
            ElseIf mLine.StartsWith("<<") Then
                ' Every block marker other than <<MEISAI>> sends the following tags back to the
                ' header dictionary.
                mBlock = m_oHeader
                If mLine = "<<KAIKEI>>" Then m_b取引終了 = True
            ElseIf mLine.StartsWith("<") Then
                i = mLine.IndexOf(">")
                ' The tag name is the text between "<" and the first ">", and the value is the
                ' trimmed rest. For example, "<KUBUN> 2" stores KUBUN = "2", and "<TAG>" alone
                ' stores "".
                If i > 0 Then mBlock(mLine.Substring(1, i - 1)) = mLine.Substring(i + 1).Trim()
                ' Each KAIKEI_AZUKARI line adds to the sum, so split payments add up. For example,
                ' 1000 and 500 against GOUKEI_GAKU 1500 mark the sale as ended. Val reads only the
                ' leading number.
                If mLine.StartsWith("<KAIKEI_AZUKARI>") Then dAzukari += Val(mBlock("KAIKEI_AZUKARI"))
            End If
        Next
        '分割払いの途中(預りが合計に届かない)は取引中
        If m_b取引終了 Then m_b取引終了 = Math.Abs(dAzukari) >= Math.Abs(Val(GetTag(m_oHeader, "GOUKEI_GAKU")))

        ' Without KUBUN the data counts as no sale, and m_iType stays 0.
        If Not m_oHeader.ContainsKey("KUBUN") Then
            mMsg = "HEADER がありません"
            Return False
        End If
        ' Val turns a non-numeric KUBUN into 0.
        m_iType = Val(m_oHeader("KUBUN"))
        ' The tag only has to be present; its value is ignored.
        If m_oHeader.ContainsKey("TYPE_IKKATSU_TORIKESHI") Then m_iType = 999
        Return True
    End Function

    ''' <summary>
    ''' A missing tag gives Nothing, and callers replace it with their own defaults.
    ''' </summary>
    Private Function GetTag(ByVal mBlock As Dictionary(Of String, String), ByVal mTag As String) As String
        Dim mVal As String = Nothing
        mBlock.TryGetValue(mTag, mVal)
        Return mVal
    End Function

    '金額(符号を外す。無ければ "0")
    Private Function GetGaku(ByVal mVal As String, ByVal iSign As Integer) As String
        ' Nothing or non-numeric text gives "0". For example, "-1200" with sign -1 gives "1200",
        ' and "0" rounds to whole units.
        If Not IsNumeric(mVal) Then Return "0"
        Return (CDec(mVal) * iSign).ToString("0")
    End Function

    Private Function GetSign() As Integer
        ' Only returns flip the sign; discount getters always pass -1.
        Return If(GetKubun() = "返品", -1, 1)
    End Function

    Private Function GetMeisai(ByVal i As Integer, ByVal mTag As String) As String
        ' An out-of-range index gives Nothing instead of throwing.
        If i < 0 Or i >= m_oMeisai.Count Then Return Nothing
        Return GetTag(m_oMeisai(i), mTag)
    End Function

#Region "ヘッダー・フッター"
    Public Function GetStaffName() As String
        Return GetTag(m_oHeader, "STAFF_NAME")
    End Function
    Public Function GetStaffCode() As String
        Return GetTag(m_oHeader, "STAFF_CODE")
    End Function
    Public Function GetStaff() As String
        ' When both the code and the name are missing, the result is a single space.
        Return GetStaffCode() & " " & GetStaffName()
    End Function
    Public Function GetKubun() As String
        Select Case GetTag(m_oHeader, "KUBUN")
            Case "1" : Return "売上"
            Case "2" : Return "返品"
            Case "3" : Return "レジマイナス"
            ' Any other value, including a missing KUBUN, is treated as idle.
            Case Else : Return "アイドル"
        End Select
    End Function
    Public Function GetGoukeigaku() As String
        Return GetGaku(GetTag(m_oHeader, "GOUKEI_GAKU"), GetSign())
    End Function
    Public Function GetGokeiNewaribikigaku() As String
        ' The sign is negated for every transaction type, because the file stores discounts as
        ' negative.
        Return GetGaku(GetTag(m_oHeader, "NEWARIBIKI_GAKU"), -1)
    End Function
    Public Function GetGokeiNewaribikiName() As String
        Return GetTag(m_oHeader, "NEWARIBIKI_NAME")
    End Function
    Public Function GetAzukarigaku() As String
        Return GetGaku(GetTag(m_oHeader, "AZUKARI"), GetSign())
    End Function
    Public Function GetTuri() As String
        Return GetGaku(GetTag(m_oHeader, "TURI"), GetSign())
    End Function
    Public Function GetTensu() As String
        ' Returned as raw text, with no sign handling or numeric check.
        Return GetTag(m_oHeader, "TENSU")
    End Function
#End Region

#Region "明細"
    Public Function GetMeisaiCount() As Integer
        Return m_oMeisai.Count
    End Function
    Public Function GetDeleteFlg(ByVal i As Integer) As String
        Return GetMeisai(i, "DELETE_FLG")
    End Function
    Public Function GetPluName(ByVal i As Integer) As String
        Return GetMeisai(i, "PLU_NAME")
    End Function
    Public Function GetSuryo(ByVal i As Integer) As String
        Return GetMeisai(i, "SURYO")
    End Function
    Public Function GetWari(ByVal i As Integer) As String
        Return GetMeisai(i, "WARI")
    End Function
    Public Function GetTanka(ByVal i As Integer) As String
        Return GetGaku(GetMeisai(i, "TANKA"), GetSign())
    End Function
    Public Function GetKingaku(ByVal i As Integer) As String
        Return GetGaku(GetMeisai(i, "KINGAKU"), GetSign())
    End Function
    Public Function GetNewaribikigaku(ByVal i As Integer) As String
        Return GetGaku(GetMeisai(i, "NEWARIBIKI_GAKU"), -1)
    End Function
    Public Function GetNewaribikiName(ByVal i As Integer) As String
        Return GetMeisai(i, "NEWARIBIKI_NAME")
    End Function
#End Region

End Class
