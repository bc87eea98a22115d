' Reads the Speech member of an Excel application object for a script step and passes it on
' wrapped as the Excel speech type. The resolver is exported for composition as an
' IElementResolver. When its metadata is initialized, it adds one action to _actions. That
' action's CanHandle decides whether a step applies, and its Execute does the work. Data moves
' through the ElementAccessor: the previous step's result is read from accessor.prev.result and
' the new result is written back into accessor.result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class SpeechResolver
    Inherits AbstractExcelResolver

#Region "工厂方法"
    Protected Overrides Sub InitializeMetadata()
        ' The action is built with 0 as its attributes value. It is the only entry this resolver
        ' puts into _actions.
        Dim action_application_speech As New action_application_speech(0)
        _actions.Add(action_application_speech)
    End Sub
#End Region
#Region "EXCEL META DATA"
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Speech"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelSpeechType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.speech"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "speech"
        End Get
    End Property
#End Region

#Region "ACTIONS"
    Public Class action_application_speech
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelSpeechType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous step's result decides applicability. The resolver,
            ' scope and context arguments are not consulted.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
#If DEBUG Then
            Else
                Debug.WriteLine(String.Format("{0}.can_handle={1}", Name, False))
#End If
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Execute only reads: accessor.isSettingValue is never checked, so an assignment step
            ' also takes this read path.
            Dim application = accessor.prev.result.Obj
            Dim res = application.Speech()

            accessor.result = ExcelSpeechType.Result(res)
            ' Setting resolved after result means a caller that checks resolved already finds the
            ' wrapped value in accessor.result.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
End Class
