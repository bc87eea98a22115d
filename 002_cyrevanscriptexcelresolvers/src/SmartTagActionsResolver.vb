' Registers a script element that reads the SmartTagActions property from a smart-tag object and
' returns it typed as ExcelSmartTagActionsType. The resolver derives from
' AbstractExcelCollectionResolver and has a single action that accepts only a previous result
' whose type id is ExcelSmartTagType. The class is exported through MEF as an IElementResolver.
Imports cyrevan.script.excel.domain
Imports cyrevan.script.common
Imports cyrevan.core.common
Imports System.ComponentModel.Composition


<Export(GetType(IElementResolver))>
Public Class SmartTagActionsResolver
    Inherits AbstractExcelCollectionResolver

    ''' <summary>
    ''' Only one action is registered, and it declares no parameters, so any arguments on the
    ''' element go unread.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_smarttag_smarttagactions As New action_smarttag_smarttagactions(0)
        _actions.Add(action_smarttag_smarttagactions)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SmartTagActions"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelSmartTagType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' This id must match both the result type passed to the action's constructor and the
            ' wrapper used in Execute.
            Return ExcelSmartTagActionsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.smarttagactions"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "smarttagactions"
        End Get
    End Property



#Region "ACTIONS"

    Class action_smarttag_smarttagactions
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("smarttag", attributes, ExcelSmartTagType.Id, ExcelSmartTagActionsType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Results of any type other than a smart tag fall through to False, so this resolver
            ' does not apply to them.
            If accessor.prev.result.TypeId = ExcelSmartTagType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim Subject = accessor.prev.result.Obj
            ' The property is read directly from the previous element's object. The value is then
            ' wrapped as ExcelSmartTagActionsType so later elements resolve against that type id.
            Dim ReturnValue = Subject.SmartTagActions
            accessor.result = ExcelSmartTagActionsType.Result(ReturnValue)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

#End Region

End Class
