' Registers a script element that reads the SmartTagRecognizers property from an application
' object and returns it typed as ExcelSmartTagRecognizersType. The resolver derives from
' AbstractExcelCollectionResolver and has a single action that accepts only a previous result
' whose type id is ExcelApplicationType. The class is exported through MEF as an IElementResolver.
Imports cyrevan.script.excel.domain
Imports cyrevan.script.common
Imports cyrevan.core.common
Imports System.ComponentModel.Composition


<Export(GetType(IElementResolver))>
Public Class SmartTagRecognizersResolver
    Inherits AbstractExcelCollectionResolver

    ''' <summary>
    ''' Only one action is registered, and it declares no parameters, so any arguments on the
    ''' element go unread.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_application_smarttagrecognizers As New action_application_smarttagrecognizers(0)
        _actions.Add(action_application_smarttagrecognizers)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SmartTagRecognizers"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' This id must match both the result type passed to the action's constructor and the
            ' wrapper used in Execute.
            Return ExcelSmartTagRecognizersType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.smarttagrecognizers"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "smarttagrecognizers"
        End Get
    End Property



#Region "ACTIONS"

    Class action_application_smarttagrecognizers
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelSmartTagRecognizersType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only an application subject qualifies. Every other previous result type returns
            ' False.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim Subject = accessor.prev.result.Obj
            ' The property is read directly from the previous element's object. The value is then
            ' wrapped as ExcelSmartTagRecognizersType so later elements resolve against that type
            ' id.
            Dim ReturnValue = Subject.SmartTagRecognizers
            accessor.result = ExcelSmartTagRecognizersType.Result(ReturnValue)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

#End Region

End Class
