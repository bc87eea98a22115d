' Registers a script resolver named DGet, exported through MEF, that applies to worksheet-function
' values and yields a generic object. InitializeMetadata builds one nested action with three
' declared arguments. The action's CanHandle checks that the previous step produced a
' worksheet-function value. Execute then parses the three accessor parameters and passes them to
' DGet on that value's underlying object, storing the wrapped return on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

'
' DGet
'
<Export(GetType(IElementResolver))> _
Public Class DGetResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_worksheetfunction_dget As New action_worksheetfunction_dget(0)
        ' Parameters are added in the order Execute reads them: Arg1 maps to accessor.param1, Arg2
        ' to param2 and Arg3 to param3, so reordering these calls would misalign the declared
        ' types with the values.
        Dim element_res_param As New ElementResolverParameter("Arg1", ExcelRangeType.Id, False)
        action_worksheetfunction_dget.Add(element_res_param)
        element_res_param = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action_worksheetfunction_dget.Add(element_res_param)
        element_res_param = New ElementResolverParameter("Arg3", ObjectType.Id, False)
        action_worksheetfunction_dget.Add(element_res_param)
        ' The action only takes part in resolution once it is added to the inherited _actions
        ' collection.
        _actions.Add(action_worksheetfunction_dget)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DGet"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' This is shared so the identifier is available without an instance, and TypeId returns the
    ''' same value so the two stay in step.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.dget"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "dget"
        End Get
    End Property

    Public Class action_worksheetfunction_dget
        Inherits ElementResolverAction


        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Execute depends on this check, since it calls DGet on the previous result's object
            ' without testing its type.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim objNative = accessor.prev.result.Obj
            Dim Arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim Arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim Arg3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim returnValue = objNative.DGet(Arg1, Arg2, Arg3)
            ' The return value is kept as an ObjectType result, matching both ResultTypeIds and
            ' the action's constructor.
            accessor.result = ObjectType.Result(returnValue)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
