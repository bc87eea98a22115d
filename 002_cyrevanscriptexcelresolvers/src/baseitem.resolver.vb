' Gives scripts read and write access to a pivot field's BaseItem property. The resolver is
' exported for MEF composition and registers a single action that matches on the pivot field type
' id of the previous result. Reading returns the property wrapped as an ObjectType result.
' Assigning stores an unquoted string and yields the original pivot field result, so chained steps
' continue on the same field.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class BaseItemResolver : Inherits AbstractExcelResolver

    ''' <summary>
    ''' This is the only action, so the resolver applies to pivot field subjects alone.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_0 As action_pivotfield_baseitem = New action_pivotfield_baseitem(0)
        _actions.Add(action_0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "BaseItem"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Follows the "excel." prefix plus lowercase property name pattern; TypeId exposes the same
    ''' string per instance.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.baseitem"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "baseitem"
        End Get
    End Property

    Public Class action_pivotfield_baseitem : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Compares the previous result's type id with the pivot field type; nothing else about
            ' the subject is checked.
            If (accessor.prev.result.TypeId = ExcelPivotFieldType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Set path: the value is passed through UndoubleQuotes and assigned as a string, and
            ' the result stays the pivot field, not the new value.
            If (accessor.isSettingValue) Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim container = accessor.prev.result.Obj
                container.BaseItem = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim container = accessor.prev.result.Obj
                Dim prop = container.BaseItem
                ' Get path: the read value is wrapped as ObjectType so the declared result type
                ' and the actual result agree.
                accessor.result = ObjectType.Result(prop)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
