' Resolves Range.Phonetics for the script engine. The single registered action accepts a previous
' result typed as an Excel range, reads its Phonetics member through late binding and wraps the
' value as an ExcelPhoneticsType result. Unlike the singular Phonetic resolver, this class derives
' from AbstractExcelCollectionResolver. Its subject and result type lists each hold just one id
' because only one action is registered.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class PhoneticsResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()

#Region "actions"

        ' Range.Phonetics
        Dim action_range_phonetics As New action_range_phonetics(0)
        _actions.Add(action_range_phonetics)

#End Region ' actions

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Phonetics"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' A single subject id, since the range action is the only one added in
            ' InitializeMetadata.
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Must stay in step with the result type id passed to the action's base constructor.
            Return ExcelPhoneticsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.phonetics"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "phonetics"
        End Get
    End Property

#Region "actions"

    Public Class action_range_phonetics
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelPhoneticsType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matching is by the previous result's type id alone, so no other subject reaches
            ' Execute.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Phonetics is read through late binding, and a missing member surfaces only as a
            ' run-time error that leaves the accessor unchanged.
            Dim range As Object = accessor.prev.result.Obj
            ' params, actions
            Dim pv As Object = range.Phonetics
            ' mapping
            accessor.result = ExcelPhoneticsType.Result(pv)
            ' The accessor is marked resolved only after the wrapped collection value has been
            ' stored.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#End Region ' actions

End Class
