' Supplies three script element resolvers, Underline, Undo and Ungroup, each exported through MEF
' as an IElementResolver so that a composition container can discover it. Each resolver fills the
' inherited _actions list in InitializeMetadata and gives its subject and result type ids as
' comma-separated strings. An action's CanHandle looks only at the type id of the preceding
' element's result. Its Execute takes that result's wrapped object, calls the matching Excel
' member on it through late binding, stores a typed result in the accessor and marks it resolved.
' The preceding element must already have produced a result before either method runs, because
' both read accessor.prev.result without a check.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel

' *********************************************************************************************
' ******* Font Resolver ***********************************************************************
' *********************************************************************************************

<Export(GetType(IElementResolver))> _
Public Class UnderlineResolver : Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the single font action; without this entry the resolver has no action to match a
    ''' font subject.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim aaction_font_underline As New action_font_underline(0)
        _actions.Add(aaction_font_underline)


    End Sub

    ''' <summary>
    ''' Display name of the resolver, kept apart from the dotted Id used as its type id.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Underline"
        End Get
    End Property

    ''' <summary>
    ''' A single subject type, so only a preceding font result can be underlined or read.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelFontType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so callers can refer to the resolver's id without an instance; TypeId returns the
    ''' same value.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.underline"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "underline"
        End Get
    End Property

    ''' <summary>
    ''' Handles both reading and writing Underline on a font object taken from the previous element.
    ''' </summary>
    Public Class action_font_underline : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registers the action under the key "font", mapping an ExcelFontType subject to an
            ' ObjectType result.
            MyBase.New("font", attributes, ExcelFontType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the step only when the preceding result is a font; any other type id returns
        ''' False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFontType.Id Then
                Return True
            End If

            Return False

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The accessor says whether this element is the target of an assignment or is being
            ' read.
            If (accessor.isSettingValue) Then

                ' The assigned value is cast to String and passed through
                ' ScriptUtils.UndoubleQuotes before use.
                Dim val As String = ScriptUtils.UndoubleQuotes(CType(accessor.value.AnyVal, String))

                Dim font As Object = accessor.prev.result.Obj
                ' Font is typed Object, so the Underline assignment is late bound and resolved on
                ' the Excel object at run time.
                font.Underline = val

                ' After a set, the result stays the font itself rather than the written value, so
                ' the chain keeps the font subject.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else

                Dim font As Object = accessor.prev.result.Obj
                Dim obj As Object = font.Underline

                ' On a read, the raw Underline value is wrapped as a generic ObjectType result.
                accessor.result = ObjectType.Result(obj)
                accessor.resolved = True
            End If

            Return accessor.result

        End Function

    End Class

End Class


' *********************************************************************************
' ***** Undo Resolver
' *********************************************************************************
<Export(GetType(IElementResolver))> _
Public Class UndoResolver : Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the one action that runs Undo against an application object.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim aaction_application_undo As New action_application_undo(0)
        _actions.Add(aaction_application_undo)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Undo"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.undo"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "undo"
        End Get
    End Property

    ''' <summary>
    ''' Runs Undo on the application found in the previous element's result.
    ''' </summary>
    Public Class action_application_undo : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If

            Return False

        End Function

        ''' <summary>
        ''' Does not look at isSettingValue, so reading and assigning both run Undo.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim app As Object = accessor.prev.result.Obj
            ' Late-bound call on the Excel application object; no value from Undo is kept.
            app.Undo()

            ' Returns an EmptyType result, which matches the resolver's ResultTypeIds.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class


' *********************************************************************************
' ***** Ungroup Resolver
' *********************************************************************************
<Export(GetType(IElementResolver))> _
Public Class UngroupResolver : Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers three actions, one for each subject type in SubjectTypeIds; each action's
    ''' CanHandle tests for its own type id.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim aaction_range_ungroup As New action_range_ungroup(0)
        _actions.Add(aaction_range_ungroup)

        Dim aaction_shape_ungroup As New action_shape_ungroup(0)
        _actions.Add(aaction_shape_ungroup)

        Dim aaction_shaperange_ungroup As New action_shaperange_ungroup(0)
        _actions.Add(aaction_shaperange_ungroup)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Ungroup"
        End Get
    End Property

    ''' <summary>
    ''' Comma-separated list of the three subject ids, in the same order as the actions registered
    ''' above.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelRangeType.Id & "," & _
                   ExcelShapeType.Id & "," & _
                   ExcelShapeRangeType.Id
        End Get
    End Property

    ''' <summary>
    ''' ObjectType comes from the range action and ExcelShapeRangeType from the two shape actions.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id & "," & _
                   ExcelShapeRangeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.ungroup"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "ungroup"
        End Get
    End Property

    ''' <summary>
    ''' Ungroups a range taken from the previous element.
    ''' </summary>
    Public Class action_range_ungroup : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If

            Return False

        End Function

        ''' <summary>
        ''' For example, with a preceding result whose TypeId is ExcelRangeType.Id, this action's
        ''' CanHandle returns True while the shape and shaperange actions return False, so the
        ''' range's Ungroup is called here.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim ran As Object = accessor.prev.result.Obj
            Dim val As Object = ran.Ungroup()

            ' The return value of Range.Ungroup is wrapped as a generic ObjectType, not as a typed
            ' Excel result.
            accessor.result = ObjectType.Result(val)
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Ungroups a single shape; the ungrouped members come back as a shape range.
    ''' </summary>
    Public Class action_shape_ungroup : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, ExcelShapeRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then
                Return True
            End If

            Return False

        End Function

        ''' <summary>
        ''' The value returned by the late-bound Ungroup is wrapped as ExcelShapeRangeType, so later
        ''' elements in the chain can apply shape-range resolvers to it.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim sh As Object = accessor.prev.result.Obj
            Dim val As Object = sh.Ungroup()

            accessor.result = ExcelShapeRangeType.Result(val)
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Ungroups a shape range, and its subject and result type are the same.
    ''' </summary>
    Public Class action_shaperange_ungroup : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, ExcelShapeRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
                Return True
            End If

            Return False

        End Function

        ''' <summary>
        ''' Because input and output are both ExcelShapeRangeType, a result from here again
        ''' satisfies this action's CanHandle on a further Ungroup step.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim shr As Object = accessor.prev.result.Obj
            Dim val As Object = shr.Ungroup()

            accessor.result = ExcelShapeRangeType.Result(val)
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class
