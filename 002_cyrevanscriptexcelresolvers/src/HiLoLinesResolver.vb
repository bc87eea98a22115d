' Exposes the HiLoLines property of an Excel chart group to the script engine as a read-only step
' in an element chain. The class is exported through MEF as an IElementResolver.
' InitializeMetadata places its one nested action in the inherited _actions list, and the metadata
' properties give the resolver's name, its chart-group subject type and its hi-lo-lines result
' type. When a chain is resolved, the action's CanHandle checks that the previous element produced
' a chart group. Execute then reads HiLoLines from that object and stores the wrapped value on the
' accessor.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

Imports microsoft.office.core

'*************************************************************
'* Class:   HiLoLinesResolver
'* Package: cyrevan.script.excel.resolvers
'* Comment: Resolver for HiLoLines methods.
'*************************************************************

<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class HiLoLinesResolver

    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Adds the only action this resolver offers to the inherited _actions list.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_chartgroup_hilolines As New action_chartgroup_hilolines(0)
        _actions.Add(action_chartgroup_hilolines)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "HiLoLines"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelChartGroupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelHiLoLinesType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.hilolines"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "hilolines"
        End Get
    End Property


    '**************************************************************
    '* Class:   HiLoLinesResolver.action_chartgroup_hilolines
    '* Package: Excel
    '* Comment: Resolver action for resolving HiLoLines property of chartgroup.
    '**************************************************************

    Public Class action_chartgroup_hilolines

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Binds the action to the element name "chartgroup" with chart-group input and
            ' hi-lo-lines output. These are the same ids that SubjectTypeIds and ResultTypeIds
            ' report for the resolver.
            MyBase.New("chartgroup", attributes, ExcelChartGroupType.Id, ExcelHiLoLinesType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only the TypeId of the previous element's result decides the match; resolver, scope
            ' and context are not consulted.
            If accessor.prev.result.TypeId = ExcelChartGroupType.Id() Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' Only reading is handled here, because isSettingValue is not checked, so any call on
            ' this action fetches the current HiLoLines object.
            Dim object_ = accessor.prev.result.Obj()
            Dim value = object_.HiLoLines

            ' The value is wrapped with ExcelHiLoLinesType, so a later step in the chain sees a
            ' hi-lo-lines result it can match on.
            accessor.result = ExcelHiLoLinesType.Result(value)

            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class
