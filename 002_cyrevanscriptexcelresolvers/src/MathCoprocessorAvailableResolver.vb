' Makes the application's MathCoprocessorAvailable value readable from scripts. The exported
' resolver registers a single action in InitializeMetadata. That action's CanHandle accepts only
' when the preceding chain element resolved to an ExcelApplicationType object. Execute reads the
' property from that object and wraps it as a Boolean result. Execute has no isSettingValue
' branch, so every call performs a read.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MathCoprocessorAvailableResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' This is the only action, so the resolver is offered for application subjects alone.
        Dim act1 = New action_application_mathcoprocessoravailable(ResolverActionAttributes.None)
        Me._actions.Add(act1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MathCoprocessorAvailable"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.mathcoprocessoravailable"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return MathCoprocessorAvailableResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "mathcoprocessoravailable"
        End Get
    End Property

    Public Class action_application_mathcoprocessoravailable
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The match is an exact comparison of type id strings, so any other Excel object type
            ' returns False.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' x is an Object, so the property read is late-bound, resolved on the COM application
            ' object at run time.
            Dim x = accessor.prev.result.Obj
            Dim y = x.MathCoprocessorAvailable
            ' The late-bound read comes back as Object, and BooleanType.Result wraps it for the
            ' script engine.
            accessor.result = BooleanType.Result(y)
            ' resolved marks the element as handled. The same wrapped value is stored on the
            ' accessor and returned.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class


End Class
