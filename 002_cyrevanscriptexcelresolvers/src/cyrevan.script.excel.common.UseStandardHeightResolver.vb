' Exposes a range's UseStandardHeight value as a readable and writable script element.
' InitializeMetadata registers one nested action. Its CanHandle accepts only a range coming from
' the previous step of the chain. Execute either writes the incoming value or reads the current
' one through late binding. Both the subject and the result are declared with ObjectType, so the
' value is handled untyped. A write leaves the range as the result so the chain can continue on
' it.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class UseStandardHeightResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        ' The action gets no ElementResolverParameter; a written value comes from accessor.value,
        ' not from an argument list.
        _actions.Add(New action_range_usestandardheight(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "UseStandardHeight"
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
    ''' Shared type id string that TypeId returns, usable without an instance.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.usestandardheight"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return UseStandardHeightResolver.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "usestandardheight"
        End Get
    End Property

    Public Class action_range_usestandardheight
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a previous result whose type id equals ExcelRangeType.Id is accepted; every
            ' other type id gives False.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' AnyVal is taken whatever its script type and converted with CStr, so a numeric 1
                ' reaches the range as the string "1".
                Dim pval As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim sj As Object = accessor.prev.result.Obj
                ' Late-bound assignment on an Object variable; the member is looked up on the
                ' runtime range object.
                sj.UseStandardHeight = pval


                ' A write returns the range itself rather than the stored value, so further
                ' members can be applied to the same range.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim sj As Object = accessor.prev.result.Obj
                Dim returnVal As Object = sj.UseStandardHeight

                ' The result is wrapped as ObjectType, because ResultTypeIds declares no narrower
                ' type for this property.
                accessor.result = ObjectType.Result(returnVal)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
