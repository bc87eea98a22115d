' Turns an Excel application subject into the range held by its ThisCell property, through a
' script element named ThisCell. Unlike the other resolvers here, it derives from
' AbstractExcelCollectionResolver. Its single action follows the same pattern: CanHandle accepts a
' previous result of ExcelApplicationType.Id, and Execute wraps the property value as an
' ExcelRangeType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.common

<Export(GetType(IElementResolver))>
Public Class ThisCellResolver
    Inherits AbstractExcelCollectionResolver

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_application_thiscell(Nothing))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ThisCell"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.thiscell"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "thiscell"
        End Get
    End Property

    Public Class action_application_thiscell
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application",
                        attributes,
                        ExcelApplicationType.Id, ExcelRangeType.Id)
        End Sub

        ''' <summary>
        ''' Matches only when the previous step produced an application object, judged by its
        ''' result's type id.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' There is no write branch, because isSettingValue is never consulted. Every call reads
        ''' ThisCell and marks the step resolved with a range result that later steps can match
        ''' against ExcelRangeType.Id.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim thiscell = obj.ThisCell
            accessor.result = ExcelRangeType.Result(thiscell)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
