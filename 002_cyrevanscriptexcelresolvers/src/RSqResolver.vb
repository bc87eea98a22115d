' Registers a script element named RSq that works on an Excel worksheet-function object and yields
' a double. InitializeMetadata builds one action with two parameters and adds it to the inherited
' action list. The action's CanHandle accepts only a previous result whose type id is the
' worksheet-function id. Execute then parses both parameters, calls RSq on that object, and stores
' the wrapped result on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported through MEF under the IElementResolver contract, so a composition container can gather
''' it along with the other resolvers.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class RSqResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' WorksheetFunction.RSq( array1, array2 )
        Dim _action_worksheetfunction_rsq As New action_worksheetfunction_rsq(0)
        Dim _worksheetfunction_rsq_arg1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
        ' Parameters are added in the order RSq takes its arrays, Arg1 before Arg2, and both carry
        ' the object type id.
        _action_worksheetfunction_rsq.Add(_worksheetfunction_rsq_arg1)
        Dim _worksheetfunction_rsq_arg2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)
        _action_worksheetfunction_rsq.Add(_worksheetfunction_rsq_arg2)
        MyBase._actions.Add(_action_worksheetfunction_rsq)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RSq"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the identifier can be read without an instance; TypeId returns this same value,
    ''' so the two always agree.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.rsq"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "rsq"
        End Get
    End Property

    Public Class action_worksheetfunction_rsq
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean

            ' Only the type id of the previous element's result decides; any other type, for
            ' example a range, gets False.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            ' Each raw parameter passes through ScriptUtils.ParseAccessorParam before the call:
            ' param1 feeds the first RSq argument and param2 the second.
            Dim arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim res As Object = subject.RSq(arg1, arg2)
            ' The value is wrapped as a double, stored on the accessor and marked resolved, and
            ' that same object is returned.
            accessor.result = DoubleType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
