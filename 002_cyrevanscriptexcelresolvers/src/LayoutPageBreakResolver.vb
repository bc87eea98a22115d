' Lets scripts read or assign LayoutPageBreak on a pivot field, with reads returned as a
' BooleanType result. MEF exports the resolver and InitializeMetadata registers its single action.
' That action claims a script step only when the previous step produced a pivot field, then reads
' or writes the property on that field's wrapped object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports UIAOffice

<Export(GetType(IElementResolver))>
Public Class LayoutPageBreakResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The only action here; its base constructor gets the pivotfield tag, the pivot-field type id
    ''' as the subject and BooleanType as the result.
    ''' </summary>
    Public Class action_pivotfield_layoutpagebreak
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Assignment passes BooleanVal through UndoubleQuotes into a String before setting the
            ' property. It then hands back the previous result, so the chain stays on the pivot
            ' field.
            If accessor.isSettingValue Then
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj = accessor.prev.result.Obj
                obj.LayoutPageBreak = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim val = obj.LayoutPageBreak
                ' The read path wraps the property value as a BooleanType result, marks the
                ' accessor resolved and returns that result.
                accessor.result = BooleanType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class


    Protected Overrides Sub InitializeMetadata()
        Dim action_pivotfield_layoutpagebreak = New action_pivotfield_layoutpagebreak(Nothing)
        _actions.Add(action_pivotfield_layoutpagebreak)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "LayoutPageBreak"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' A single subject id, unlike the resolvers that serve several field types, so there
            ' is no comma-joined list.
            Return ExcelPivotFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.layoutpagebreak"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "layoutpagebreak"
        End Get
    End Property
End Class
