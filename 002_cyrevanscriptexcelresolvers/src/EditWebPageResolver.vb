Imports cyrevan.script.common

''' <summary>
''' The MEF export lets a composition container discover this class as an IElementResolver without
''' it being registered by hand.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class EditWebPageResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act As action_querytable_editwebpage

        ' Exactly one action is registered, with no extra attributes, so all handling of this
        ' element goes through action_querytable_editwebpage.
        act = New action_querytable_editwebpage(ResolverActionAttributes.None)
        Me._actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "EditWebPage"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelQueryTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides the base class member of the same name, and TypeId returns this value so the
    ''' shared and instance lookups give the same id.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.editwebpage"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "editwebpage"
        End Get
    End Property

    Public Class action_querytable_editwebpage
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result type ids passed here are the same ones the resolver reports
            ' through SubjectTypeIds and ResultTypeIds.
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Only a query table as the preceding result is handled, matching SubjectTypeIds.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' On assignment, the query table itself is returned rather than the new value, so
            ' a chained access continues on the same object.
            If accessor.isSettingValue Then
                ' The assigned script value goes through ScriptUtils.UndoubleQuotes before it is
                ' written, so the property gets that processed value rather than the raw one.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                ' This is a late-bound call on the query table object, and any error it raises
                ' propagates because there is no handler here.
                accessor.prev.result.Obj.EditWebPage = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' The late-bound value is wrapped as a generic object result, whatever type
                ' the application returns.
                Dim value = accessor.prev.result.Obj.EditWebPage
                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
            End If
            ' Both branches set accessor.result just before this, so the return matches what the
            ' accessor now holds.
            Return accessor.result
        End Function
    End Class

End Class
