' Reads the IsValid property of an Excel calculated-member object for scripts and yields a
' boolean. The MEF-exported resolver registers a single nested action with no parameters, so this
' accessor takes no arguments. Execute runs after CanHandle has matched the previous element's
' type. It reads IsValid from that element's object and wraps the value as a boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class IsValidResolver
    Inherits AbstractExcelResolver

    Public Class action_calculatedmember_isvalid
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("calculatedmember", attributes, ExcelCalculatedMemberType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCalculatedMemberType.Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _res = accessor.prev.result.Obj
            ' IsValid is read as a property with no argument. Unlike IsText and IsResearchService,
            ' no accessor parameter is parsed here.
            Dim _retval = _res.IsValid
            accessor.result = BooleanType.Result(_retval)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim a As ElementResolverAction

        ' No parameters are added before the action is registered, so the metadata lists it with
        ' an empty parameter set.
        a = New action_calculatedmember_isvalid(0)

        _actions.Add(a)

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "IsValid"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelCalculatedMemberType.Id
        End Get
    End Property

    Public Overloads Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property


    ''' <summary>
    ''' TypeId below returns this key unchanged.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.isvalid"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "isvalid"
        End Get
    End Property

End Class
