' Exposes the EmbedSmartTags flag of Excel's smart-tag options object to scripts as a Boolean that
' can be read or set. The resolver class holds the name, type ids and image key used to find it.
' The nested action checks that the previous step yielded a smart-tag options object. It then
' reads or writes the flag on that COM object through late binding.
Imports cyrevan.automation.uia
Imports cyrevan.handler
Imports cyrevan.script.common
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.Excel
Imports System.ComponentModel.Composition
Imports UIAOffice

''' <summary>
''' Exported through MEF so the container can supply it wherever IElementResolver implementations
''' are gathered.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class EmbedSmartTagsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Adds the single action that performs the get or set for this element.
        Dim action_smarttagoptions_embedsmarttags As New action_smarttagoptions_embedsmarttags(ResolverActionAttributes.default)
        _actions.Add(action_smarttagoptions_embedsmarttags)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EmbedSmartTags"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelSmartTagOptionsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Declares a Boolean result, matching the result id given to the action below.
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.embedsmarttags"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return EmbedSmartTagsResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "embedsmarttags"
        End Get
    End Property

    Public Class action_smarttagoptions_embedsmarttags
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The "smarttagoptions" keyword pairs a smart-tag options subject with a Boolean
            ' result.
            MyBase.New("smarttagoptions", attributes, ExcelSmartTagOptionsType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If (accessor.prev.result.TypeId = ExcelSmartTagOptionsType.Id) Then
                Return True
            End If
            ' Returning Nothing here yields False, so only a smart-tag options result from the
            ' prior step is accepted.
            Return Nothing
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            If (accessor.isSettingValue) Then

                ' BooleanVal is passed through UndoubleQuotes and held as a String; the late-bound
                ' assignment below leaves any conversion to the runtime call.
                Dim eEmbedSmartTags As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
    
                Dim xo As Object = accessor.prev.result.Obj
                xo.EmbedSmartTags = eEmbedSmartTags
                ' After a set, the chain keeps the options object as its current result.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else

                Dim xo As Object = accessor.prev.result.Obj
                Dim eEmbedSmartTags As Object = xo.EmbedSmartTags

                ' Whatever Excel returns is wrapped as a Boolean-typed result for the next step.
                accessor.result = BooleanType.Result(eEmbedSmartTags)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
