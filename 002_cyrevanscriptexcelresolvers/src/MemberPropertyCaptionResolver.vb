' Exposes the MemberPropertyCaption property of a pivot field to the script engine for both
' reading and writing. MEF exports the resolver as an IElementResolver, and InitializeMetadata
' registers its single action, which does the work once the engine has matched it. The action
' operates on the object produced by the previous step in the accessor chain. A read wraps the
' caption as a string result. A write strips double quotes from the supplied string and assigns
' it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office.resolvers


<Export(GetType(IElementResolver))> _
Public Class MemberPropertyCaptionResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' The action is built with Nothing for its attributes. Its subject and result type ids
        ' come from its own constructor.
        Dim pivotfield_memberpropertycaption = New action_pivotfield_memberpropertycaption(Nothing)
        _actions.Add(pivotfield_memberpropertycaption)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "MemberPropertyCaption"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotFieldType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.memberpropertycaption"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "memberpropertycaption"
        End Get
    End Property

    Public Class action_pivotfield_memberpropertycaption
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only an exact match on the previous result's type id is accepted. A chain whose
            ' preceding step yields anything other than a pivot field is rejected here.
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' isSettingValue chooses between the assignment and the read. On a write, the
            ' accessor's result becomes the previous step's result, so the expression evaluates to
            ' the pivot field itself rather than to the new caption.
            If accessor.isSettingValue Then
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj = accessor.prev.result.Obj
                obj.MemberPropertyCaption = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim val = obj.MemberPropertyCaption
                ' The caption is returned as a string-typed result, matching ResultTypeIds.
                accessor.result = StringType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
