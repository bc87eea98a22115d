''' <summary>
''' Exposes the IncludeProtection flag of an Excel style object as a Boolean script element,
''' exported through MEF as an IElementResolver. The one registered action takes a subject only when
''' the previous result carries the style type id. On a set it assigns the flag through late binding
''' and returns the style unchanged; on a get it reads the flag and wraps it as a Boolean.
''' </summary>
<Global.System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class IncludeProtectionResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The only action here, so the resolver serves nothing but style subjects, as
        ' SubjectTypeIds declares.
        _actions.Add(New action_style_includeprotection(Nothing))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "IncludeProtection"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelStyleType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.includeprotection"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "includeprotection"
        End Get
    End Property

    Public Class action_style_includeprotection
        Inherits cyrevan.script.common.ElementResolverAction


        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("style",attributes, ExcelStyleType.Id, cyrevan.script.common.BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only the type id of the preceding result is compared; every other subject type
            ' returns False.
            If accessor.prev.result.TypeId = ExcelStyleType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim style As Object
                ' BooleanVal is run through UndoubleQuotes and then assigned by late binding on
                ' the style object. Because style is declared As Object, a missing member surfaces
                ' only at run time.
                Dim val = cyrevan.script.common.ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

                style = accessor.prev.result.Obj
                style.IncludeProtection = val

                ' After assignment, the previous result becomes this element's result, so the
                ' style rather than a Boolean is returned.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim style, retVal As Object
                style = accessor.prev.result.Obj
                retVal = style.IncludeProtection
                ' The getter wraps the late-bound read in a Boolean result, in line with
                ' ResultTypeIds.
                accessor.result = cyrevan.script.common.BooleanType.Result(retVal)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

End Class
