' Builds the text of an SMS for one transaction from a database row and a template file. A caller
' sets SMSMode and TransactionID and then reads GetSMSMessage, which runs GenerateMsg. GenerateMsg
' first has SetDataTable fetch stored query parts for the mode, join them around the transaction
' ID and load the resulting row into DTBLE. It then walks the matching section of the SMS.garretra
' XML file, where GetMsgString and ReadData turn each node into literal text or a value read from
' that row. Each database step switches CONN back to its original database afterwards, and each
' failure shows a message box and yields an empty result.
Imports System.Data.SqlClient
Imports System.Xml
Imports MySql.Data.MySqlClient
Imports GARRETRA.Core
Public Class SMSSCHEMA
    Inherits SMSSCHEMADispose
    ''' <summary>
    ''' Connection used for every query; only the second constructor sets it, so message generation
    ''' needs that constructor.
    ''' </summary>
    Private CONN As MySql.Data.MySqlClient.MySqlConnection

    ''' <summary>
    ''' Database the connection was on when it was passed in; the code returns to it after each
    ''' switch to the defaults database.
    ''' </summary>
    Private OLD_DATABASE As String
    Private pSMSMode As EumSMSMode
    ''' <summary>
    ''' Holds first the row of query parts and then the transaction row; ReadData reads only the
    ''' first row.
    ''' </summary>
    Private DTBLE As New DataTable
    Private TRANS_ID As Integer = 0
    ''' <summary>
    ''' Text produced for the current template node in GenerateMsg; it is held as a field but used
    ''' only within one loop step.
    ''' </summary>
    Private VALUES As String = ""
    ''' <summary>
    ''' Prefix for the defaultsas database name; if the configuration read fails it stays unset and
    ''' the name becomes plain defaultsas.
    ''' </summary>
    Private DB_PREFIX As String
    Sub New()
        OLD_DATABASE = ""
        SetDBPrefix()
    End Sub
    ''' <summary>
    ''' Records the connection's current database so every later ChangeDatabase can return to it.
    ''' </summary>
    Sub New(ByVal mysqlconn As MySql.Data.MySqlClient.MySqlConnection)
        OLD_DATABASE = mysqlconn.Database
        Me.CONN = mysqlconn
        SetDBPrefix()
    End Sub
    ''' <summary>
    ''' Reads the prefix once per instance; errors are shown, not rethrown, so construction still
    ''' succeeds.
    ''' </summary>
    Private Sub SetDBPrefix()
        Try
            Using sconfig As New serverconfigurationreader
                DB_PREFIX = sconfig.GetDBPrefix
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [SetDBPrefix]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
#Region " Enum "
    ''' <summary>
    ''' The mode picks both the stored query row (ID -100 for the sales and purchase modes, -200 for
    ''' the payment and receipt modes) and the XML section used to build the message.
    ''' </summary>
    Enum EumSMSMode
        NEWSALES
        SALESUPDATE
        PAYMENT
        PAYMENTUPDATE
        RECEIPT
        RECEIPTUPDATE
        AG_PURCHASE
        AG_PAYMENT
    End Enum
#End Region
    Property SMSMode() As EumSMSMode
        Get
            Return Me.pSMSMode
        End Get
        Set(ByVal value As EumSMSMode)
            Me.pSMSMode = value
        End Set
    End Property
    ''' <summary>
    ''' Bill transaction ID placed into the stored query and into the party lookup; it defaults to
    ''' 0.
    ''' </summary>
    WriteOnly Property TransactionID() As Integer
        Set(ByVal value As Integer)
            Me.TRANS_ID = value
        End Set
    End Property
    ''' <summary>
    ''' Each read rebuilds the message, so it queries the database and reads the template file
    ''' again.
    ''' </summary>
    ReadOnly Property GetSMSMessage() As String
        Get
            Return GenerateMsg()
        End Get
    End Property
    ''' <summary>
    ''' Returns True only when the assembled query returns at least one row, which ReadData relies
    ''' on when it reads row 0.
    ''' </summary>
    Private Function SetDataTable() As Boolean
        Dim FLAG As Boolean = False
        Dim mQStr As String = ""
        Dim Q_1 As String = ""
        Dim Q_2 As String = ""
        Dim Q_3 As String = ""
        Dim Q_4 As String = ""
        Try
            ' The query parts are stored in the defaults database, so the connection moves there
            ' first.
            Me.CONN.ChangeDatabase(DB_PREFIX & "defaultsas")
            ' Reset drops columns as well as rows, so each Fill brings in only its own schema.
            DTBLE.Reset()
            Select Case pSMSMode
                Case EumSMSMode.NEWSALES, _
                    EumSMSMode.SALESUPDATE, _
                    EumSMSMode.AG_PURCHASE
                    mQStr = "SELECT IFNULL(Q_1,SPACE(1)) AS Q_1,IFNULL(Q_2,SPACE(1)) AS Q_2,IFNULL(Q_3,SPACE(1)) AS Q_3,IFNULL(Q_4,SPACE(1)) AS Q_4 FROM SQLQ WHERE ID=-100;"
                Case EumSMSMode.PAYMENT, _
                    EumSMSMode.PAYMENTUPDATE, _
                    EumSMSMode.RECEIPT, _
                    EumSMSMode.RECEIPTUPDATE
                    mQStr = "SELECT IFNULL(Q_1,SPACE(1)) AS Q_1,IFNULL(Q_2,SPACE(1)) AS Q_2,IFNULL(Q_3,SPACE(1)) AS Q_3,IFNULL(Q_4,SPACE(1)) AS Q_4 FROM SQLQ WHERE ID=-200;"
            End Select
            Using mAdp As New MySqlDataAdapter(mQStr, Me.CONN)
                mAdp.Fill(Me.DTBLE)
            End Using
            ' Switches back before the assembled query runs, so that query runs against the
            ' caller's database.
            CONN.ChangeDatabase(OLD_DATABASE)
            If DTBLE.Rows.Count > 0 Then
                Q_1 = DTBLE.Rows(0)("Q_1").ToString
                Q_2 = DTBLE.Rows(0)("Q_2").ToString
                Q_3 = DTBLE.Rows(0)("Q_3").ToString
                Q_4 = DTBLE.Rows(0)("Q_4").ToString
                ' Example: Q_1 "SELECT AMT FROM bills", Q_2 "WHERE BILLID =", TRANS_ID 42, and Q_3
                ' and Q_4 as single spaces give "SELECT AMT FROM bills WHERE BILLID = 42", then
                ' spaces and a semicolon. NULL parts come back as one space because of IFNULL.
                mQStr = Q_1 & " " & Q_2 & " " & TRANS_ID.ToString & " " & Q_3 & " " & Q_4 & ";"
                DTBLE.Reset()
                Using mAdp As New MySqlDataAdapter(mQStr, Me.CONN)
                    mAdp.Fill(Me.DTBLE)
                End Using
                FLAG = (DTBLE.Rows.Count > 0)
            End If
        Catch ex As Exception
            FLAG = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [SMSSCHEMA - SetDataTable]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Runs on every exit, including a failure that happens while the connection is still
            ' on the defaults database.
            CONN.ChangeDatabase(OLD_DATABASE)
        End Try
        Return FLAG
    End Function
    ''' <summary>
    ''' Returns an empty string when no row is found, when the section's OFF node says YES, or when
    ''' any step throws.
    ''' </summary>
    Private Function GenerateMsg() As String
        Dim mRtnStr As String = ""
        Dim mXmlDoc As New XmlDataDocument
        Dim mXnlList As XmlNodeList
        Dim mXmlFS As IO.FileStream = Nothing
        Try
            If SetDataTable() Then
                ' The template is read from the application directory on each call; the stream is
                ' disposed in Finally.
                mXmlFS = New IO.FileStream(My.Application.Info.DirectoryPath & "\SMS.garretra", IO.FileMode.Open, IO.FileAccess.Read)
                mXmlDoc.Load(mXmlFS)
                ' mXnlList(0) is the first SASSMS element. Indexing it by name gives its first
                ' child element with that name; if that child is missing, the loop throws and the
                ' catch returns an empty message.
                mXnlList = mXmlDoc.GetElementsByTagName("SASSMS")
                Select Case Me.pSMSMode
                    Case EumSMSMode.NEWSALES
                        For Each mXnode As XmlNode In mXnlList(0)("NEWSALE")
                            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
                            'SMS MSG GENERATED only if SMSON parameter is enableds
                            Select Case mXnode.Name.ToUpper
                                ' An OFF node whose text is YES, in any letter case, discards the
                                ' text built so far and stops the loop. It therefore suppresses
                                ' the whole message wherever it sits; any other OFF text adds
                                ' nothing.
                                Case "OFF"
                                    VALUES = GetMsgString(mXnode.Name, mXnode.InnerText)
                                    If VALUES.ToUpper = "YES" Then
                                        mRtnStr = ""
                                        Exit For
                                    End If
                                ' Each other node adds, in document order, its literal text or,
                                ' for DBF nodes, a value from DTBLE.
                                Case Else
                                    VALUES = GetMsgString(mXnode.Name, mXnode.InnerText)
                                    mRtnStr = mRtnStr & VALUES
                            End Select
                            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
                        Next
                    Case EumSMSMode.SALESUPDATE
                        ' The remaining cases repeat the NEWSALE loop over their own sections:
                        ' UPDSALE, PAYMENT, UPDPAYMENT, RECEIPT, UPDRECEIPT and AG_PURCHASE.
                        For Each mXnode As XmlNode In mXnlList(0)("UPDSALE")
                            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
                            'SMS MSG GENERATED only if SMSON parameter is enableds
                            Select Case mXnode.Name.ToUpper
                                Case "OFF"
                                    VALUES = GetMsgString(mXnode.Name, mXnode.InnerText)
                                    If VALUES.ToUpper = "YES" Then
                                        mRtnStr = ""
                                        Exit For
                                    End If
                                Case Else
                                    VALUES = GetMsgString(mXnode.Name, mXnode.InnerText)
                                    mRtnStr = mRtnStr & VALUES
                            End Select
                            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
                        Next
                    Case EumSMSMode.PAYMENT
                        For Each mXnode As XmlNode In mXnlList(0)("PAYMENT")
                            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
                            'SMS MSG GENERATED only if SMSON parameter is enableds
                            Select Case mXnode.Name.ToUpper
                                Case "OFF"
                                    VALUES = GetMsgString(mXnode.Name, mXnode.InnerText)
                                    If VALUES.ToUpper = "YES" Then
                                        mRtnStr = ""
                                        Exit For
                                    End If
                                Case Else
                                    VALUES = GetMsgString(mXnode.Name, mXnode.InnerText)
                                    mRtnStr = mRtnStr & VALUES
                            End Select
                            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
                        Next
                    Case EumSMSMode.PAYMENTUPDATE
                        For Each mXnode As XmlNode In mXnlList(0)("UPDPAYMENT")

                            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
                            'SMS MSG GENERATED only if SMSON parameter is enableds
                            Select Case mXnode.Name.ToUpper
                                Case "OFF"
                                    VALUES = GetMsgString(mXnode.Name, mXnode.InnerText)
                                    If VALUES.ToUpper = "YES" Then
                                        mRtnStr = ""
                                        Exit For
                                    End If
                                Case Else
                                    VALUES = GetMsgString(mXnode.Name, mXnode.InnerText)
                                    mRtnStr = mRtnStr & VALUES
                            End Select
                            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
                        Next
                    Case EumSMSMode.RECEIPT
                        For Each mXnode As XmlNode In mXnlList(0)("RECEIPT")

                            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
                            'SMS MSG GENERATED only if SMSON parameter is enableds
                            Select Case mXnode.Name.ToUpper
                                Case "OFF"
                                    VALUES = GetMsgString(mXnode.Name, mXnode.InnerText)
                                    If VALUES.ToUpper = "YES" Then
                                        mRtnStr = ""
                                        Exit For
                                    End If
                                Case Else
                                    VALUES = GetMsgString(mXnode.Name, mXnode.InnerText)
                                    mRtnStr = mRtnStr & VALUES
                            End Select
                            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
                        Next
                    Case EumSMSMode.RECEIPTUPDATE
                        For Each mXnode As XmlNode In mXnlList(0)("UPDRECEIPT")

                            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
                            'SMS MSG GENERATED only if SMSON parameter is enableds
                            Select Case mXnode.Name.ToUpper
                                Case "OFF"
                                    VALUES = GetMsgString(mXnode.Name, mXnode.InnerText)
                                    If VALUES.ToUpper = "YES" Then
                                        mRtnStr = ""
                                        Exit For
                                    End If
                                Case Else
                                    VALUES = GetMsgString(mXnode.Name, mXnode.InnerText)
                                    mRtnStr = mRtnStr & VALUES
                            End Select
                            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
                        Next
                    Case EumSMSMode.AG_PURCHASE
                        For Each mXnode As XmlNode In mXnlList(0)("AG_PURCHASE")

                            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
                            'SMS MSG GENERATED only if SMSON parameter is enableds
                            Select Case mXnode.Name.ToUpper
                                Case "OFF"
                                    VALUES = GetMsgString(mXnode.Name, mXnode.InnerText)
                                    If VALUES.ToUpper = "YES" Then
                                        mRtnStr = ""
                                        Exit For
                                    End If
                                Case Else
                                    VALUES = GetMsgString(mXnode.Name, mXnode.InnerText)
                                    mRtnStr = mRtnStr & VALUES
                            End Select
                            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
                        Next
                End Select
            End If
        Catch ex As Exception
            ' Any text built before the failure is discarded.
            mRtnStr = ""
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [SMSSCHEMA - GenerateMsg]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If IsNothing(mXmlFS) = False Then mXmlFS.Dispose()
            mXmlDoc = Nothing
            mXnlList = Nothing
        End Try
        ' Trim removes the leading and trailing spaces and line breaks that # markers add at the
        ' ends.
        Return mRtnStr.Trim
    End Function
    ''' <summary>
    ''' Turns one template node into text. The tag-name match for DBF is case-sensitive, unlike the
    ''' OFF check in GenerateMsg.
    ''' </summary>
    Private Function GetMsgString(ByVal pParantTag As String, ByVal pTagInnerText As String) As String
        Dim MsgString As String = ""
        Try
            Select Case pParantTag
                Case "DBF"
                    MsgString = MsgString & ReadData(pTagInnerText)
                    ' Example: DBF text "AMT#" gives the AMT value followed by a line break; "AMT"
                    ' alone gives the value with no break.
                    If pTagInnerText.Contains("#") Then MsgString = MsgString & vbCrLf
                Case Else
                    ' In literal nodes every # becomes a line break, so "Dear#Sir" yields two
                    ' lines.
                    MsgString = MsgString & pTagInnerText.Replace("#", vbCrLf)
            End Select
        Catch ex As Exception
            MsgString = ""
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [SMSSCHEMA - GetMsgString]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return MsgString
    End Function
    ''' <summary>
    ''' Reads one column of the first DTBLE row; callers reach it only after SetDataTable has found
    ''' a row.
    ''' </summary>
    Private Function ReadData(ByVal pColumn As String) As String
        Dim RVal As String = ""
        Try
            ' Strips the line-break marker so only the column name remains.
            pColumn = pColumn.Replace("#", "")
            Select Case pColumn.ToUpper
                ' PPP is not a column; it is replaced by the list of parties for the transaction,
                ' taken from btrans.
                Case "PPP"
                    RVal = GetPPP()
                Case "CHQ"
                    ' A blank CHQ is replaced by a label chosen from AMT: 150000 gives NEFT, while
                    ' 200000 or 250000 gives RTGS. Val turns non-numeric text into 0, which gives
                    ' NEFT.
                    If DTBLE.Rows(0).Item(pColumn).ToString.Trim.Length = 0 Then
                        Dim vVal As Double = Val(DTBLE.Rows(0).Item("AMT"))
                        If vVal < 200000# Then
                            RVal = "NEFT"
                        Else
                            RVal = "RTGS"
                        End If
                    Else
                        RVal = DTBLE.Rows(0).Item(pColumn).ToString.Trim
                    End If
                Case Else
                    RVal = DTBLE.Rows(0).Item(pColumn).ToString.Trim
                    ' Values that parse as dates keep only their first ten characters, which cuts
                    ' off a time part that follows a ten-character date.
                    If IsDate(RVal) Then
                        RVal = Mid(RVal, 1, 10)
                    End If
            End Select

        Catch ex As Exception
            RVal = ""
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [SMSSCHEMA - ReadData]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        Finally

        End Try
        Return RVal
    End Function
    ''' <summary>
    ''' Joins the distinct PARTY values for TRANS_ID with commas, so rows A and B give "A,B" and no
    ''' rows give an empty string.
    ''' </summary>
    Private Function GetPPP() As String
        Dim RVAL As String = ""
        Dim mDTBLE As New DataTable
        Dim mSQLQ As String = ""
        Try
            mSQLQ = "SELECT DISTINCT `btrans`.PARTY FROM `btrans` WHERE (`btrans`.BILLTRANSID =" & TRANS_ID.ToString & ")"
            Using mAdp As New MySqlDataAdapter(mSQLQ, CONN)
                mAdp.Fill(mDTBLE)
            End Using
            For Each mRow As DataRow In mDTBLE.Rows
                RVAL = RVAL & mRow("PARTY").ToString & ","
            Next
            ' Drops the trailing comma left by the loop.
            If RVAL.Contains(",") Then RVAL = Mid(RVAL, 1, RVAL.Length - 1)
        Catch ex As Exception
            RVAL = ""
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [SMSSCHEMA - GetPPP]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            mDTBLE.Dispose()
            ' Restores the caller's database, though this method itself does not switch databases.
            Me.CONN.ChangeDatabase(OLD_DATABASE)
        End Try
        Return RVAL
    End Function
End Class
