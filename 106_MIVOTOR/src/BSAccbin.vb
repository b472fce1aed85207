' A Windows Forms user control that carries fourteen text values for a single entry and has no
' behaviour of its own. Each value lives in a public field paired with a read/write property that
' returns or replaces that field directly, so writing through either one changes the same storage.
' No call order is required. Nothing is parsed, validated or raised as an event, so callers own
' the meaning and format of every value.
Imports System.Windows.Forms
Public Class BSAccBin
    Inherits UserControl


#Region " DI HOLDERS "
    ''' <summary>
    ''' Every holder starts as an empty string rather than Nothing, so a read before any assignment
    ''' returns "". Assigning Nothing through a field or property stores Nothing.
    ''' </summary>
    Public mType As String = ""
    Public mSrNo As String = ""
    Public mSrChr As String = ""
    Public mDate As String = ""
    Public mDrAcc As String = ""
    Public mCrAcc As String = ""
    Public mGrossAmt As String = ""
    Public mNetAmt As String = ""
    Public mBillNo As String = ""
    Public mBillChr As String = ""
    Public mRefPerc As String = ""
    Public mRefAmt As String = ""
    Public mChqNo As String = ""
    Public mChqDate As String = ""
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Like each property below, this one returns or replaces its matching field with no checks.
    ''' </summary>
    Public Property Type() As String
        Get
            Return mType
        End Get
        Set(ByVal Value As String)
            mType = Value
        End Set
    End Property


    Public Property SerialNo() As String
        Get
            Return mSrNo
        End Get
        Set(ByVal Value As String)
            mSrNo = Value
        End Set
    End Property

    Public Property SerialChr() As String
        Get
            Return mSrChr
        End Get
        Set(ByVal Value As String)
            mSrChr = Value
        End Set
    End Property

    ''' <summary>
    ''' The date is kept as raw text, so any format or invalid value is stored and returned
    ''' unchanged.
    ''' </summary>
    Public Property AccDate() As String
        Get
            Return mDate
        End Get
        Set(ByVal Value As String)
            mDate = Value
        End Set
    End Property


    Public Property DrAcc() As String
        Get
            Return mDrAcc
        End Get
        Set(ByVal Value As String)
            mDrAcc = Value
        End Set
    End Property

    Public Property CrAcc() As String
        Get
            Return mCrAcc
        End Get
        Set(ByVal Value As String)
            mCrAcc = Value
        End Set
    End Property

    ''' <summary>
    ''' GrossAmt and NetAmount are stored independently, so setting one never recalculates or checks
    ''' the other.
    ''' </summary>
    Public Property GrossAmt() As String
        Get
            Return mGrossAmt
        End Get
        Set(ByVal Value As String)
            mGrossAmt = Value
        End Set
    End Property

    Public Property NetAmount() As String
        Get
            Return mNetAmt
        End Get
        Set(ByVal Value As String)
            mNetAmt = Value
        End Set
    End Property

    Public Property BillNo() As String
        Get
            Return mBillNo
        End Get
        Set(ByVal Value As String)
            mBillNo = Value
        End Set
    End Property

    Public Property BillChr() As String
        Get
            Return mBillChr
        End Get
        Set(ByVal Value As String)
            mBillChr = Value
        End Set
    End Property

    ''' <summary>
    ''' RefPerc is not applied to any amount, so changing it leaves RefAmount as it was.
    ''' </summary>
    Public Property RefPerc() As String
        Get
            Return mRefPerc
        End Get
        Set(ByVal Value As String)
            mRefPerc = Value
        End Set
    End Property

    Public Property RefAmount() As String
        Get
            Return mRefAmt
        End Get
        Set(ByVal Value As String)
            mRefAmt = Value
        End Set
    End Property

    Public Property ChequeNo() As String
        Get
            Return mChqNo
        End Get
        Set(ByVal Value As String)
            mChqNo = Value
        End Set
    End Property

    ''' <summary>
    ''' Like AccDate, this text is never parsed, so it can even be empty when ChequeNo is set.
    ''' </summary>
    Public Property ChequeDate() As String
        Get
            Return mChqDate
        End Get
        Set(ByVal Value As String)
            mChqDate = Value
        End Set
    End Property

End Class
