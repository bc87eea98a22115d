' Reads the SpellingOptions member of an Excel application object and hands it to the next script
' step as the Excel spelling-options type. The exported resolver adds a single action to _actions
' when its metadata is initialized. That action accepts a step only when the previous step
' produced an application-typed result. It then takes the object from accessor.prev.result, calls
' SpellingOptions on it, and stores the wrapped value in accessor.result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class SpellingOptionsResolver
    Inherits AbstractExcelResolver

#Region "工厂方法"
    Protected Overrides Sub InitializeMetadata()
        ' The only action this resolver registers. It is created with 0 for its attributes.
        Dim action_application_spellingoptions As New action_application_spellingoptions(0)
        _actions.Add(action_application_spellingoptions)
    End Sub
#End Region
#Region "EXCEL META DATA"
    Public Overrides ReadOnly Property Name As String
        Get
            Return "SpellingOptions"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelSpellingOptionsType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.spellingoptions"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "spellingoptions"
        End Get
    End Property
#End Region

#Region "ACTIONS"
    Public Class action_application_spellingoptions
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelSpellingOptionsType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The match rests only on the previous result's type id. In DEBUG builds a refusal is
            ' written to the debug output under the action's Name.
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

            ' There is no branch on accessor.isSettingValue, so this action never assigns to
            ' SpellingOptions.
            Dim application = accessor.prev.result.Obj
            Dim res = application.SpellingOptions()

            ' Wrapping with ExcelSpellingOptionsType keeps the result's type id in line with
            ' ResultTypeIds, so later actions can match on it.
            accessor.result = ExcelSpellingOptionsType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
End Class
