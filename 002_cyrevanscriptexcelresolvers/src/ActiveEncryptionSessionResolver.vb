' Exposes the application's ActiveEncryptionSession property to scripts as an integer value. One
' nested action is registered. It accepts a previous result typed as the Excel application, reads
' the property from that object, wraps it with IntegerType.Result, and stores it on the accessor
' before marking the step resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class ActiveEncryptionSessionResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Only the application action is registered, with attributes value 0.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_application_activeencryptionsession As New action_application_activeencryptionsession(0)
        _actions.Add(action_application_activeencryptionsession)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ActiveEncryptionSession"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    ''' <summary>
    ''' A single integer result id, which matches the IntegerType id given to the action's base
    ''' constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.activeencryptionsession"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "activeencryptionsession"
        End Get
    End Property

    Public Class action_application_activeencryptionsession
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("application", attributes,
                ExcelApplicationType.Id,
                cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' The only check is the type id of the previous step's result; resolver, scope and context
        ''' are not used.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim application = accessor.prev.result.Obj
            Dim ret = application.ActiveEncryptionSession
            ' The property value is passed to IntegerType.Result unchanged, and the same wrapped
            ' result is stored on the accessor and returned.
            accessor.result = cyrevan.script.common.IntegerType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
