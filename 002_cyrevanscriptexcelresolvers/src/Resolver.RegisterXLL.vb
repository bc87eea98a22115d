' Exposes the RegisterXLL call on an Excel application object as a script element that takes one
' Filename argument. The resolver is exported through MEF as an IElementResolver. Its
' InitializeMetadata declares the metadata by adding a single nested action to _actions. At run
' time that action's CanHandle accepts an accessor only when the preceding element produced an
' Excel application. Execute then calls RegisterXLL on that object by late binding and wraps the
' returned value as a Boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class RegisterXLLResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action1 As New action_application_registerxll(0)

        ' Filename is the only parameter recorded for this action, and Execute reads only param1
        ' to supply it.
        Dim param1 As New ElementResolverParameter("Filename", StringType.Id, False)
        action1.Add(param1)
        _actions.Add(action1)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RegisterXLL"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.registerxll"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "registerxll"
        End Get
    End Property

    Public Class action_application_registerxll
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The decision rests only on the type id of the preceding result; the parameters,
            ' scope and context are not examined.
            If (accessor.prev.result.TypeId = ExcelApplicationType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' obj is typed Object, so this call is late bound and resolved against the live
            ' application object at run time; a missing member or an error raised by the
            ' application surfaces as an exception here.
            Dim retobj As Object = obj.RegisterXLL(param1)

            ' Setting resolved marks this accessor as handled, and the same wrapped value is also
            ' returned to the caller.
            accessor.result = BooleanType.Result(retobj)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
