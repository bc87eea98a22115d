' Lets scripts read or change the AllowMultiSelect setting of an Office FileDialog object. The
' MEF-exported resolver registers one action, which is picked when the previous result is typed as
' a file dialog. Execute either assigns a value taken as a Boolean or reads the current setting.
' Both paths use late binding on the wrapped dialog object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office.base


<Export(GetType(IElementResolver))>
Public Class AllowMultiSelectResolver


    Inherits AbstractOfficeResolver

    Public Class action_filedialog_allowmultiselect
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("filedialog", attributes, OfficeFileDialogType.Id, BooleanType.Id)


        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = OfficeFileDialogType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object


            If accessor.isSettingValue Then 'setting 'filedialog.allowmultiselect' value

                ' BooleanVal supplies the value, which ScriptUtils.UndoubleQuotes processes before
                ' it reaches the late-bound property.
                Dim pval = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim sobj As Object = accessor.prev.result.Obj
                sobj.AllowMultiSelect = pval
                ' Assigning returns the file dialog itself as the result, so further members in
                ' the script act on the same dialog.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else    'getting 'filedialog.allowmultiselect' value
                Dim sobj As Object = accessor.prev.result.Obj

                Dim pval = sobj.AllowMultiSelect
                ' Reading wraps the setting as a BooleanType result, the type this resolver
                ' reports in ResultTypeIds.
                accessor.result = BooleanType.Result(pval)
                accessor.resolved = True
            End If

            Return accessor.result

        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim action = New action_filedialog_allowmultiselect(ResolverActionAttributes.None)


        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "AllowMultiSelect"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeFileDialogType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String

        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.allowmultiselect"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String

        Get
            Return "allowmultiselect"
        End Get
    End Property

End Class
