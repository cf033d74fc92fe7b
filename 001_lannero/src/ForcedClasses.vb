' Two mutable holder classes describe forced questions loaded for an item and the default or extra
' child entries shown for them on the forced grid. ForcedChoiceClass keeps a question's
' identifiers, price mode value, position, name and description, plus two progress flags that
' nothing in the class changes, so they move only when set from outside. ForcedChoiceDefault keeps
' one child entry: its code, name, QuestionID, quantity, colours, tooltip and several flags.
' Neither class refers to the other, and no property validates or derives a value.
Imports Microsoft.VisualBasic
Imports System.Windows.Forms

Public Class ForcedChoiceClass
    'This Class is used to load questions to be forced for Each Item
    Private _FQItmIDForceQuestion_QstnId As String = ""
    ''' <summary>
    ''' A Long, unlike the String question id above, so the two cannot be compared without
    ''' converting one of them.
    ''' </summary>
    Private _FQUniqIDForceQuestion As Long = 0
    ''' <summary>
    ''' Stored as given, with no range check or rounding.
    ''' </summary>
    Private _FQPriceModeForce_PrcMd As Double = 0
    'Item or Child Item that is going to be Replaced/Modified on the principal Grid
    Private _FQItemChIDForce_Itmcd As String = ""
    Private _FQParentIDForce_ParentItmcd As String = ""
    ''' <summary>
    ''' Starts at 0, which is also a valid first index, so a value of 0 alone does not show whether
    ''' a position was ever assigned.
    ''' </summary>
    Private _FQPositionIdx As Integer = 0
    Private _FQQuestionName As String = ""
    Private _FQQuestionDescription As String = ""
    'Class
    Private _FCCurrentQuestionUniqueID As String = ""
    ''' <summary>
    ''' Both flags start False and are independent: nothing here requires one to be set before the
    ''' other, so any order between them is up to the calling code.
    ''' </summary>
    Private _FCForcedQuestionProccessed As Boolean = False
    Private _FCForcedQuestionDone As Boolean = False

    Property FQItmIDForceQuestion_QstnId() As String
        Get
            Return _FQItmIDForceQuestion_QstnId
        End Get
        Set(ByVal Value As String)
            _FQItmIDForceQuestion_QstnId = Value
        End Set
    End Property

    Property FQUniqIDForceQuestion() As Long
        Get
            Return _FQUniqIDForceQuestion
        End Get
        Set(ByVal Value As Long)
            _FQUniqIDForceQuestion = Value
        End Set
    End Property

    Property FQPriceModeForce_PrcMd() As Double
        Get
            Return _FQPriceModeForce_PrcMd
        End Get
        Set(ByVal Value As Double)
            _FQPriceModeForce_PrcMd = Value
        End Set
    End Property

    Property FQItemChIDForce_Itmcd() As String
        Get
            Return _FQItemChIDForce_Itmcd
        End Get
        Set(ByVal Value As String)
            _FQItemChIDForce_Itmcd = Value
        End Set
    End Property

    Property FQParentIDForce_ParentItmcd() As String        
        Get
            Return _FQParentIDForce_ParentItmcd
        End Get
        Set(ByVal Value As String)
            _FQParentIDForce_ParentItmcd = Value
        End Set
    End Property

    Property FQPositionIdx() As Integer        
        Get
            Return _FQPositionIdx
        End Get
        Set(ByVal Value As Integer)
            _FQPositionIdx = Value
        End Set
    End Property

    Property FQQuestionName() As String        
        Get
            Return _FQQuestionName
        End Get
        Set(ByVal Value As String)
            _FQQuestionName = Value
        End Set
    End Property

    Property FQQuestionDescription() As String        
        Get
            Return _FQQuestionDescription
        End Get
        Set(ByVal Value As String)
            _FQQuestionDescription = Value
        End Set
    End Property

    Property FCCurrentQuestionUniqueID() As String        
        Get
            Return _FCCurrentQuestionUniqueID
        End Get
        Set(ByVal Value As String)
            _FCCurrentQuestionUniqueID = Value
        End Set
    End Property

    Property FCForcedQuestionProccessed() As Boolean        
        Get
            Return _FCForcedQuestionProccessed
        End Get
        Set(ByVal Value As Boolean)
            _FCForcedQuestionProccessed = Value
        End Set
    End Property

    Property FCForcedQuestionDone() As Boolean        
        Get
            Return _FCForcedQuestionDone
        End Get
        Set(ByVal Value As Boolean)
            _FCForcedQuestionDone = Value
        End Set
    End Property

End Class

Public Class ForcedChoiceDefault
    'Class Used to Store Defauls and Extras on the Forced Grid
    Private _ItemCodeChild As String = ""
    Private _ItemNameChild As String = ""
    Private _QuestionID As String = ""
    Private _Quantity As Double = 0
    ''' <summary>
    ''' A plain Integer starting at 0; no set of allowed values is enforced.
    ''' </summary>
    Private _AddRemove As Integer = 0
    Private _FullTypeButtonName As String = ""
    ''' <summary>
    ''' No initializer, so this is Nothing until assigned; the class keeps the reference it is given
    ''' and neither creates nor disposes the ToolTip.
    ''' </summary>
    Private _ItemToolTips As ToolTip    
    ''' <summary>
    ''' Color is a structure, so both colours start as Color.Empty and are copied on every get and
    ''' set.
    ''' </summary>
    Private _BackColor As Drawing.Color
    Private _ForeColor As Drawing.Color
    ''' <summary>
    ''' ItemDefault starts False while ItemExtra starts True, so a new entry counts as an extra, not
    ''' a default, until changed; the two flags are not tied together, so both can be True or both
    ''' False at once.
    ''' </summary>
    Private _ItemDefault As Boolean = False
    Private _ItemExtra As Boolean = True
    Private _ItemIsDouble As Boolean = False
    ''' <summary>
    ''' Starts False and is never changed inside the class.
    ''' </summary>
    Private _Proccessed As Boolean = False

    Property ItemCodeChild() As String
        Get
            Return _ItemCodeChild
        End Get
        Set(ByVal Value As String)
            _ItemCodeChild = Value
        End Set
    End Property

    Property ItemNameChild() As String
        Get
            Return _ItemNameChild
        End Get
        Set(ByVal Value As String)
            _ItemNameChild = Value
        End Set
    End Property

    Property QuestionID() As String        
        Get
            Return _QuestionID
        End Get
        Set(ByVal Value As String)
            _QuestionID = Value
        End Set
    End Property

    Property Quantity() As Double        
        Get
            Return _Quantity
        End Get
        Set(ByVal Value As Double)
            _Quantity = Value
        End Set
    End Property

    Property AddRemove() As Integer        
        Get
            Return _AddRemove
        End Get
        Set(ByVal Value As Integer)
            _AddRemove = Value
        End Set
    End Property

    Property FullTypeButtonName() As String
        Get
            Return _FullTypeButtonName
        End Get
        Set(ByVal Value As String)
            _FullTypeButtonName = Value
        End Set
    End Property

    Property ItemToolTips() As ToolTip        
        Get
            Return _ItemToolTips
        End Get
        Set(ByVal Value As ToolTip)
            _ItemToolTips = Value
        End Set
    End Property

    Property BackColor() As Drawing.Color
        Get
            Return _BackColor
        End Get
        Set(ByVal Value As Drawing.Color)
            _BackColor = Value
        End Set
    End Property

    Property ForeColor() As Drawing.Color
        Get
            Return _ForeColor
        End Get
        Set(ByVal Value As Drawing.Color)
            _ForeColor = Value
        End Set
    End Property

    Property ItemDefault() As Boolean        
        Get
            Return _ItemDefault
        End Get
        Set(ByVal Value As Boolean)
            _ItemDefault = Value
        End Set
    End Property

    Property ItemExtra() As Boolean        
        Get
            Return _ItemExtra
        End Get
        Set(ByVal Value As Boolean)
            _ItemExtra = Value
        End Set
    End Property

    Property ItemIsDouble() As Boolean        
        Get
            Return _ItemIsDouble
        End Get
        Set(ByVal Value As Boolean)
            _ItemIsDouble = Value
        End Set
    End Property

    Property Proccessed() As Boolean        
        Get
            Return _Proccessed
        End Get
        Set(ByVal Value As Boolean)
            _Proccessed = Value
        End Set
    End Property

End Class
