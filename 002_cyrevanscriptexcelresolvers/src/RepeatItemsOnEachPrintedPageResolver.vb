' Exposes a pivot table's repeat-items-on-each-printed-page setting to scripts as a readable and
' writable Boolean property. The MEF export lets a composition container discover the resolver,
' and InitializeMetadata registers its single action. That action's CanHandle accepts only a
' preceding result typed as an Excel pivot table. Execute then reads or writes the property on
' that result's object through late binding, so the member is looked up only at run time.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class RepeatItemsOnEachPrintedPageResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_pivottable_repeatitemsoneachprintedpage(ResolverActionAttributes.ReadWrite))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RepeatItemsOnEachPrintedPage"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides any Id inherited from the base class, and TypeId returns this same string, so
    ''' the shared lookup and the instance agree.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.repeatitemsoneachprintedpage"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "repeatitemsoneachprintedpage"
        End Get
    End Property

#Region " actions "

    Public Class action_pivottable_repeatitemsoneachprintedpage
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            With accessor
                ' Only the type id of the previous result in the chain is compared; the wrapped
                ' object itself is not inspected.
                If .prev.result.TypeId = ExcelPivotTableType.Id Then Return True
                Return False
            End With
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            With accessor
                If .isSettingValue Then
                    Dim value As String = ScriptUtils.UndoubleQuotes(.value.BooleanVal)
                    Dim app As Object = .prev.result.Obj
                    app.RepeatItemsOnEachPrintedPage = value
                    ' Setting yields the pivot table result again rather than the new value, so a
                    ' following step in the chain still works on the pivot table.
                    .result = .prev.result
                    .resolved = True
                Else
                    Dim app As Object = .prev.result.Obj
                    Dim r As Object = app.RepeatItemsOnEachPrintedPage
                    ' Reading wraps whatever the late-bound property returns as a Boolean result.
                    .result = BooleanType.Result(r)
                    .resolved = True
                End If
            End With
            Return accessor.result
        End Function

    End Class

#End Region

End Class
