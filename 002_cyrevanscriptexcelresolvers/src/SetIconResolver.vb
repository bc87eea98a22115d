' Adds a script step that calls SetIcon on a sort field object with one icon argument and yields
' an empty result. The resolver is exported via MEF as an IElementResolver. InitializeMetadata
' adds its only action to _actions. CanHandle accepts a previous result only when it is sort-field
' typed, and Execute parses param1 before making the late-bound call.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class SetIconResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_sortfield_seticon = New action_sortfield_seticon(ResolverActionAttributes.None)
        ' Declares the single icon argument, typed by ExcelIconType.Id. Execute reads it from
        ' accessor.param1.
        action_sortfield_seticon.Add(New ElementResolverParameter("Icon", ExcelIconType.Id, False))
        _actions.Add(action_sortfield_seticon)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SetIcon"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelSortFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Class action_sortfield_seticon
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sortfield", attributes, ExcelSortFieldType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Gates only on the previous result's type id, so accessor.prev and its result must be
            ' present.
            If accessor.prev.result.TypeId = ExcelSortFieldType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Because obj is declared As Object, SetIcon is bound at run time and throws if the
            ' wrapped object lacks it.
            Dim obj As Object = accessor.prev.result.Obj
            Dim Icon = ScriptUtils.ParseAccessorParam(accessor.param1)

            obj.SetIcon(Icon)
            ' Nothing is returned from SetIcon. The empty result matches the EmptyType.Id passed
            ' to the base and reported by ResultTypeIds.
            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.seticon"
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "seticon"
        End Get
    End Property

End Class
