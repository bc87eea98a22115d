Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Handle the Excel Object UpdateLinksOnSave
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class UpdateLinksOnSaveResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One action only: this flag is read or set on default web options objects.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_defaultweboptions_updatelinksonsave(0)
        _actions.Add(action)
    End Sub

    ''' <summary>
    ''' Get the name of this resolver
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "UpdateLinksOnSave"
        End Get
    End Property

    ''' <summary>
    ''' Get the comma separated list of subject type ids that are accepted by this resolver
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelDefaultWebOptionsType.Id
        End Get
    End Property

    ''' <summary>
    ''' Get the comma separated list of result type ids that are returned by this resolver
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.updatelinksonsave"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "updatelinksonsave"
        End Get
    End Property

    Public Class action_defaultweboptions_updatelinksonsave
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("defaultweboptions", attributes, ExcelDefaultWebOptionsType.Id, BooleanType.Id)
        End Sub

        ''' <summary>
        ''' Matching is by exact type id, so only a default web options result reaches Execute.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Can handle this action (accessor) if the type of the previous element's result is compatible with this action
            Return If(accessor.prev.result.TypeId = ExcelDefaultWebOptionsType.Id, True, False)
        End Function

        ''' <summary>
        ''' The same element both reads and assigns the flag, and isSettingValue chooses which.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The script value is taken in its boolean form and has surrounding double
                ' quotes removed before assignment.
                Dim assignval = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

                Dim obj = accessor.prev.result.Obj

                obj.UpdateLinksOnSave = assignval

                ' After an assignment the subject becomes the result, not the new value, so
                ' the chain stays on the web options object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj

                Dim ret = obj.UpdateLinksOnSave

                ' A read wraps the flag as a boolean result for the next step.
                accessor.result = BooleanType.Result(ret)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
