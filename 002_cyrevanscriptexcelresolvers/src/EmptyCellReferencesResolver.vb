' Gives scripts access to the EmptyCellReferences setting of Excel's error-checking options as a
' Boolean. Script lookups find the resolver by its name and type ids. Its one nested action runs
' only when the previous step produced an error-checking options object. On assignment, that
' action pushes the value into the COM object and keeps the object as the result. On a read, it
' returns the current setting wrapped as a Boolean.
Imports cyrevan.automation.uia
Imports cyrevan.handler
Imports cyrevan.script.common
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.Excel
Imports System.ComponentModel.Composition
Imports UIAOffice

''' <summary>
''' The MEF Export attribute publishes this type under the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class EmptyCellReferencesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' One action with default attributes is created and stored in the inherited _actions list.
        Dim action_errorcheckingoptions_emptycellreferences As New action_errorcheckingoptions_emptycellreferences(ResolverActionAttributes.default)
        _actions.Add(action_errorcheckingoptions_emptycellreferences)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EmptyCellReferences"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject must be an error-checking options object; other subjects are not served
            ' by this resolver.
            Return ExcelErrorCheckingOptionsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.emptycellreferences"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return EmptyCellReferencesResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "emptycellreferences"
        End Get
    End Property

    Public Class action_errorcheckingoptions_emptycellreferences
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Uses the "errorcheckingoptions" keyword with an options subject and a Boolean
            ' result, mirroring the resolver's own type ids.
            MyBase.New("errorcheckingoptions", attributes, ExcelErrorCheckingOptionsType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If (accessor.prev.result.TypeId = ExcelErrorCheckingOptionsType.Id) Then
                Return True
            End If
            ' Nothing becomes False in a Boolean function, so for example an application result
            ' from the previous step is rejected.
            Return Nothing
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            If (accessor.isSettingValue) Then

                ' The supplied Boolean is routed through UndoubleQuotes into a String before the
                ' late-bound assignment.
                Dim eEmptyCellReferences As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
    
                Dim xo As Object = accessor.prev.result.Obj
                ' Late binding resolves EmptyCellReferences on the COM object at run time.
                xo.EmptyCellReferences = eEmptyCellReferences
                ' Returning the previous result keeps the options object available to any
                ' following step.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else

                Dim xo As Object = accessor.prev.result.Obj
                Dim eEmptyCellReferences As Object = xo.EmptyCellReferences

                ' The current setting is wrapped by BooleanType.Result before being stored on the
                ' accessor.
                accessor.result = BooleanType.Result(eEmptyCellReferences)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
