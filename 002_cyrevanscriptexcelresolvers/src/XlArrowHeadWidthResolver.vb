' Provides the XlArrowHeadWidth group element, which resolves directly on an ExcelType subject.
' The class is exported through MEF as an IElementResolver, and InitializeMetadata registers its
' one parameterless action. That action's Execute returns a Result that carries only the group
' type id and no value. The xlArrowHeadWidthWide resolver takes ExcelXlArrowHeadWidthType.Id as
' its subject, so it resolves against this result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class XlArrowHeadWidthResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' A single action is registered; None sets no extra flags on the group entry.
        Dim def As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(def)

    End Sub

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base gets the action name "noparam", the flags, the subject id ExcelType.Id and
            ' the result id; both ids must stay in step with SubjectTypeIds and ResultTypeIds
            ' below.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlArrowHeadWidthType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, _
                          ByVal scope As cyrevan.script.common.Scope, _
                          ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean

            ' Only a bare reference passes; a call with any argument gets False from this action.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, _
                         ByVal scope As cyrevan.script.common.Scope, _
                         ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            ' No value is stored, so the Result stands for the group type itself.
            Dim r As New Result()
            r.TypeId = ExcelXlArrowHeadWidthType.Id
            accessor.result = r

            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

#Region "Meta"
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlArrowHeadWidth"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlArrowHeadWidthType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Member ids extend this string with a dot, as in
            ' "excel.xlarrowheadwidth.xlarrowheadwidthwide".
            Return "excel.xlarrowheadwidth"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xlarrowheadwidth"
        End Get
    End Property
#End Region 'Meta

End Class
