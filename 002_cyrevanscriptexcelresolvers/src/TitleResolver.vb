' Reads and assigns the Title property of two subject kinds: allow-edit ranges and publish
' objects. InitializeMetadata registers one action per subject kind. Each action's CanHandle
' accepts only a previous result whose type id matches its own, and that check selects the action.
' Execute branches on isSettingValue. An assignment passes the string value through UndoubleQuotes
' and writes it. A read wraps the current title as a String result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Title Resolver
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class TitleResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' common actions ----------------------------------
        ' AllowEditRange as subject
        Dim aalloweditrange_title As New action_alloweditrange_title(ResolverActionAttributes.None)
        _actions.Add(aalloweditrange_title)
        ' PublishObject as subject
        Dim apublishobject_title As New action_publishobject_title(ResolverActionAttributes.None)
        _actions.Add(apublishobject_title)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Title"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The two subject ids are joined with a comma, so ids A and B give "A,B". These are
            ' the same two ids the two actions compare in CanHandle.
            Return ExcelAllowEditRangeType.Id & "," & ExcelPublishObjectType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.title"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "title"
        End Get
    End Property

    Public Class action_alloweditrange_title
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("alloweditrange", attributes, ExcelAllowEditRangeType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelAllowEditRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The raw string is passed through UndoubleQuotes before it is stored. The read
                ' branch below returns the title as stored and adds no quoting.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)

                Dim subject = accessor.prev.result.Obj
                subject.Title = value

                ' After an assignment the result is the subject itself, not the new title, so a
                ' following step in the chain still works on the same allow-edit range.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject = accessor.prev.result.Obj
                Dim result = subject.Title
                ' A read wraps the title as a String result, which matches the StringType id
                ' declared in ResultTypeIds.
                accessor.result = StringType.Result(result)
                accessor.resolved = True
            End If
            Return (accessor.result)
        End Function
    End Class

    Public Class action_publishobject_title
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("publishobject", attributes, ExcelPublishObjectType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPublishObjectType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Uses the same two modes as the allow-edit-range action, applied to a publish object.
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)

                Dim subject = accessor.prev.result.Obj
                subject.Title = value

                ' Returning the previous result keeps the chain on the publish object after its
                ' title is set.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject = accessor.prev.result.Obj
                Dim result = subject.Title
                accessor.result = StringType.Result(result)
                accessor.resolved = True
            End If
            Return (accessor.result)
        End Function
    End Class
End Class
