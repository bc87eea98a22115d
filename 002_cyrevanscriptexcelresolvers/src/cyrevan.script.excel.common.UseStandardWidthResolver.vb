' Exposes a range's UseStandardWidth value as a readable and writable script element.
' InitializeMetadata registers one nested action. Its CanHandle accepts only a range produced by
' the previous step of the chain. Execute either writes the incoming value or reads the current
' one through late binding. The value travels untyped as ObjectType in both directions. After a
' write, the range itself stays the result, so the chain can keep using it.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class UseStandardWidthResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        ' No parameters are declared for this action; a value to write is read from accessor.value
        ' inside Execute.
        _actions.Add(New action_range_usestandardwidth(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "UseStandardWidth"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared type id string, also returned by TypeId, so callers can refer to this resolver
    ''' without creating one.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.usestandardwidth"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return UseStandardWidthResolver.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "usestandardwidth"
        End Get
    End Property

    Public Class action_range_usestandardwidth
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The test compares type id strings only; a previous result of any type other than a
            ' range yields False.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' AnyVal is converted with CStr whatever its script type, so a value of 0 is
                ' stored as the text "0".
                Dim pval As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim sj As Object = accessor.prev.result.Obj
                ' Late-bound set on an Object variable, resolved at run time against the actual
                ' range object.
                sj.UseStandardWidth = pval


                ' The range, not the written value, becomes the result, which lets later steps
                ' continue on the same range.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim sj As Object = accessor.prev.result.Obj
                Dim returnVal As Object = sj.UseStandardWidth

                ' The value is wrapped as ObjectType, matching the untyped ResultTypeIds.
                accessor.result = ObjectType.Result(returnVal)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
