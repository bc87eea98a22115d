' Exposes the UseMemberPropertyAsCaption setting of a pivot field as a script element that can be
' read and written. InitializeMetadata registers one nested action. Its CanHandle accepts only
' when the previous step of the chain produced a pivot field. Execute then works on the wrapped
' object through late binding. A read wraps the property value as a Boolean result, and a write
' stores the new value and passes the pivot field on unchanged. The MEF Export attribute publishes
' the class as an IElementResolver so a composition container can discover it.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class UseMemberPropertyAsCaptionResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        ' No ElementResolverParameter is added to this action, so it declares no arguments; the
        ' value for a write arrives through accessor.value instead.
        _actions.Add(New action_pivotfield_usememberpropertyascaption(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "UseMemberPropertyAsCaption"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so other code can name this resolver's type id without an instance; TypeId returns
    ''' the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.usememberpropertyascaption"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return UseMemberPropertyAsCaptionResolver.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "usememberpropertyascaption"
        End Get
    End Property

    Public Class action_pivotfield_usememberpropertyascaption
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The match is a string comparison on the previous result's type id, so any other
            ' subject, such as a range, returns False.
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The Boolean argument is turned into text before it reaches the object: a script
                ' value of True becomes "True" through CStr.
                Dim pval As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim sj As Object = accessor.prev.result.Obj
                ' sj is declared as Object, so this assignment is late-bound and resolved against
                ' the runtime pivot field object.
                sj.UseMemberPropertyAsCaption = pval


                ' The previous result, not a Boolean, becomes the value of a write, which keeps
                ' the pivot field available to the rest of the expression.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim sj As Object = accessor.prev.result.Obj
                Dim returnVal As Object = sj.UseMemberPropertyAsCaption

                ' A read wraps the raw property value as a BooleanType result, matching
                ' ResultTypeIds.
                accessor.result = BooleanType.Result(returnVal)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
