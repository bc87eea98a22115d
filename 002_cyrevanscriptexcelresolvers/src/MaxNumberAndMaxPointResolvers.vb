' Two resolvers, each exported through MEF, let a script step from an Excel object to one of its
' properties. MaxNumberResolver reads MaxNumber from a list data format and wraps it as a generic
' object result. MaxPointResolver reads MaxPoint from a data bar and wraps it as a condition
' value. Each resolver registers one nested action in InitializeMetadata. The action's CanHandle
' checks the type id of the previous step's result, and its Execute reads the property, stores the
' wrapped value on the accessor and marks the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common



''' <summary>
''' The Export attribute lets MEF composition discover this class as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class MaxNumberResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()

        _actions.Add(New action_listdataformat_maxnumber(0))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MaxNumber"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelListDataFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.maxnumber"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return MaxNumberResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "maxnumber"
        End Get
    End Property

    Public Class action_listdataformat_maxnumber
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result type ids given to the base match the outer resolver's
            ' SubjectTypeIds and ResultTypeIds, so they must be changed together.
            MyBase.New("listdataformat", attributes, ExcelListDataFormatType.Id, ObjectType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Dispatch goes by the type id recorded on the previous result, not by the object's
            ' runtime class. Any other prior type is refused, so Execute can assume a list data
            ' format.
            If accessor.prev.result.TypeId = ExcelListDataFormatType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                          context As ElementContext, accessor As ElementAccessor) As Object
            ' The previous step's wrapped object is read through Obj, and its MaxNumber member is
            ' taken as is without further checks.
            Dim dataformat = accessor.prev.result.Obj
            Dim maxNumber = dataformat.MaxNumber

            ' Execute stores the wrapped value and the resolved flag on the accessor as well as
            ' returning it, because a following step reads its input through accessor.prev.result,
            ' as CanHandle does here.
            accessor.result = ObjectType.Result(maxNumber)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class MaxPointResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()

        _actions.Add(New action_databar_maxpoint(0))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MaxPoint"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelDatabarType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelConditionValueType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.maxpoint"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return MaxPointResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "maxpoint"
        End Get
    End Property

    Public Class action_databar_maxpoint
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Here the result type is a condition value rather than a generic object, so a
            ' following step can be matched against ExcelConditionValueType.
            MyBase.New("databar", attributes, ExcelDatabarType.Id, ExcelConditionValueType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, accessor As ElementAccessor) As Boolean

            ' The same type id gate as the list data format action is applied, this time to data
            ' bars.
            If accessor.prev.result.TypeId = ExcelDatabarType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                          context As ElementContext, accessor As ElementAccessor) As Object
            Dim dataformat = accessor.prev.result.Obj
            Dim dataItem = dataformat.MaxPoint

            ' MaxPoint is wrapped as a condition value result, so the next step can match its type
            ' id.
            accessor.result = ExcelConditionValueType.Result(dataItem)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
