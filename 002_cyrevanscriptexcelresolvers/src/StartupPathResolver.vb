' Exposes the StartupPath of an Excel application object to the script engine as a string. The
' class is exported through MEF as an IElementResolver. InitializeMetadata registers its single
' nested action. That action accepts an accessor only when the previous step resolved to an Excel
' application, then reads the property by late binding and stores a string result on the accessor.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class StartupPathResolver
    Inherits AbstractExcelResolver

    Public Class action_application_startuppath
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' These subject and result type ids mirror SubjectTypeIds and ResultTypeIds below, so
            ' the action and its resolver describe the same conversion.
            MyBase.New("application", attributes, ExcelApplicationType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only the type id of the previous step's result is checked; the object it carries is
            ' not inspected.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim app As Object = accessor.prev.result.Obj
            ' This is a late-bound call, so an object without StartupPath fails at run time with a
            ' missing-member error rather than at compile time.
            Dim value As Object = app.StartupPath
            accessor.result = StringType.Result(CStr(value))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action_application_startuppath As New action_application_startuppath(ResolverActionAttributes.default)
        _actions.Add(action_application_startuppath)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "StartupPath"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    ''' <summary>
    ''' The id is Shared so it can be read without an instance; TypeId returns this same value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.startuppath"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "startuppath"
        End Get
    End Property

End Class
