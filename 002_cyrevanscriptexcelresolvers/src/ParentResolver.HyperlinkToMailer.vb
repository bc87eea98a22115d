' Lets script expressions step from a wrapped Excel element to its Parent, with one nested action
' class per element kind inside the partial ParentResolver. Each action pairs a CanHandle test,
' which matches only when the preceding accessor's result carries that kind's TypeId, with an
' Execute that reads the underlying object, asks it for Parent through late binding, wraps the
' answer and marks the accessor resolved. Each constructor gives the base class a lowercase name,
' the TypeId its CanHandle looks for, and the TypeId its Execute produces. Most actions return a
' generic ObjectType result. The icon action returns an ExcelIconSetType result instead, which the
' iconset action can then accept.
Imports cyrevan.script.common

Partial Public Class ParentResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_hyperlink_parent
        Inherits ElementResolverAction

        ''' <summary>
        ''' Execute does no type check of its own, so it must run only on a previous result whose
        ''' Obj really exposes a Parent member. The resolver, scope and context arguments are not
        ''' read here.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' accessor.prev must be set. With no preceding accessor, or a prev whose result is
            ' Nothing, this line throws a NullReferenceException before any parent lookup happens.
            Dim o As Object = accessor.prev.result.Obj
            ' o is typed Object, so Parent is bound at run time. Any object with a Parent member
            ' works, one without it raises a run-time error, and an o of Nothing throws before the
            ' member is looked up.
            Dim parentObj As Object = o.Parent
            ' The parent's concrete kind is not inspected. It is wrapped as a generic ObjectType
            ' result, so later steps see ObjectType rather than a specific Excel type.
            accessor.result = ObjectType.Result(parentObj)
            ' result is assigned first, so by the time resolved is true the accessor already holds
            ' the parent wrapper rather than its earlier value.
            accessor.resolved = True
            ' The return value is the same wrapper stored on the accessor, so callers can read
            ' either this value or accessor.result.
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for a hyperlinks collection. For example, a prev result tagged
    ''' ExcelHyperlinksType.Id passes CanHandle, and Execute hands back whatever that collection's
    ''' Parent is as an ObjectType result.
    ''' </summary>
    Public Class action_hyperlinks_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The first TypeId here is the one CanHandle compares against, and the second matches
            ' the wrapper Execute builds. Changing one without the other leaves the values given
            ' to the base class out of step with what the methods actually accept and return.
            MyBase.New("hyperlinks", attributes, ExcelHyperlinksType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the TypeId tag is compared, not Obj itself. A result tagged
            ' ExcelHyperlinksType.Id is therefore accepted even if its Obj is Nothing, and Execute
            ' would then fail on the Parent call.
            If (accessor.prev.result.TypeId = ExcelHyperlinksType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            ' The Excel type of this parent is not known at compile time. It flows into the
            ' generic wrapper on the next line unchanged.
            Dim parentObj As Object = o.Parent
            accessor.result = ObjectType.Result(parentObj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' This is the only action in this set whose Execute produces a typed result: the parent of an
    ''' icon is tagged as an icon set, matching the second TypeId given to the base constructor.
    ''' </summary>
    Public Class action_icon_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The output TypeId is ExcelIconSetType.Id rather than ObjectType.Id. Keep it in step
            ' with the wrapper chosen in Execute.
            MyBase.New("icon", attributes, ExcelIconType.Id, ExcelIconSetType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a result tagged ExcelIconType.Id. An icon set or iconsets result is
            ' rejected here and is tested instead by action_iconset_parent or
            ' action_iconsets_parent.
            If (accessor.prev.result.TypeId = ExcelIconType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            ' Whatever Parent returns is treated as an icon set without any check, so the tag on
            ' the next line rests on the icon's Parent really being one.
            Dim parentObj As Object = o.Parent
            ' Example: an icon followed by a parent step gives an ExcelIconSetType result.
            ' action_iconset_parent.CanHandle accepts that result, so a second parent step yields
            ' an ObjectType result for the icon set's own parent.
            accessor.result = ExcelIconSetType.Result(parentObj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Accepts both an icon set reached directly and the typed one produced by action_icon_parent,
    ''' because both carry ExcelIconSetType.Id.
    ''' </summary>
    Public Class action_iconset_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("iconset", attributes, ExcelIconSetType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The singular ExcelIconSetType.Id is tested here, while action_iconsets_parent tests
            ' the plural ExcelIconSetsType.Id. The two actions key on different tags.
            If (accessor.prev.result.TypeId = ExcelIconSetType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            ' From this step on the chain loses its specific type. The result becomes ObjectType,
            ' and none of the CanHandle checks in this file match ObjectType.Id.
            Dim parentObj As Object = o.Parent
            accessor.result = ObjectType.Result(parentObj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for a single icon set condition. Its parent comes back untyped, so no action in
    ''' this file picks up the result for a further step.
    ''' </summary>
    Public Class action_iconsetcondition_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("iconsetcondition", attributes, ExcelIconSetConditionType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This is an exact match on the tag. A result tagged with any other id, even a related
            ' icon type, is rejected and leaves the accessor untouched.
            If (accessor.prev.result.TypeId = ExcelIconSetConditionType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            Dim parentObj As Object = o.Parent
            accessor.result = ObjectType.Result(parentObj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for the iconsets collection, separate from the single icon set action because
    ''' the two kinds carry different TypeIds.
    ''' </summary>
    Public Class action_iconsets_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("iconsets", attributes, ExcelIconSetsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' If prev.result is Nothing, reading TypeId throws here instead of returning False, so
            ' this test expects the previous step to have left a result.
            If (accessor.prev.result.TypeId = ExcelIconSetsType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            Dim parentObj As Object = o.Parent
            accessor.result = ObjectType.Result(parentObj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for an interior (fill) result, using the same input tag test and untyped output
    ''' as the other generic actions in this file.
    ''' </summary>
    Public Class action_interior_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("interior", attributes, ExcelInteriorType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelInteriorType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            ' If Parent returns Nothing, that Nothing is wrapped and the accessor is still marked
            ' resolved. No fallback lookup is tried.
            Dim parentObj As Object = o.Parent
            accessor.result = ObjectType.Result(parentObj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for a leader lines result. A prev tagged ExcelLeaderLinesType.Id is accepted,
    ''' and the resulting parent is exposed only as a generic object.
    ''' </summary>
    Public Class action_leaderlines_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The name string follows the same lowercase element-name pattern as every other
            ' constructor in this file.
            MyBase.New("leaderlines", attributes, ExcelLeaderLinesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelLeaderLinesType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            Dim parentObj As Object = o.Parent
            accessor.result = ObjectType.Result(parentObj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for a legend result. The legend's owner comes back as ObjectType, so any
    ''' chart-specific handling has to work from the generic wrapper.
    ''' </summary>
    Public Class action_legend_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("legend", attributes, ExcelLegendType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelLegendType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            ' Late binding means this works on any legend object exposing Parent, whatever its
            ' declared interface. It also means a member lookup failure surfaces only at run time.
            Dim parentObj As Object = o.Parent
            accessor.result = ObjectType.Result(parentObj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for the legend entries collection. It tests ExcelLegendEntriesType.Id, which
    ''' differs from the single legend entry tag tested in the next class.
    ''' </summary>
    Public Class action_legendentries_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("legendentries", attributes, ExcelLegendEntriesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelLegendEntriesType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            Dim parentObj As Object = o.Parent
            accessor.result = ObjectType.Result(parentObj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for one legend entry. A result tagged ExcelLegendEntriesType.Id does not match
    ''' here; only the singular tag does.
    ''' </summary>
    Public Class action_legendentry_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("legendentry", attributes, ExcelLegendEntryType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelLegendEntryType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            Dim parentObj As Object = o.Parent
            accessor.result = ObjectType.Result(parentObj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for a legend key. The key's parent is not retagged as a legend entry; it is
    ''' returned as ObjectType, so action_legendentry_parent does not accept the result.
    ''' </summary>
    Public Class action_legendkey_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("legendkey", attributes, ExcelLegendKeyType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelLegendKeyType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            Dim parentObj As Object = o.Parent
            accessor.result = ObjectType.Result(parentObj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for a linear gradient result. Its Parent is wrapped generically, so the
    ''' gradient's owner can only be used through ObjectType handling afterwards.
    ''' </summary>
    Public Class action_lineargradient_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("lineargradient", attributes, ExcelLinearGradientType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelLinearGradientType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            Dim parentObj As Object = o.Parent
            accessor.result = ObjectType.Result(parentObj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for a line format result, accepting only ExcelLineFormatType.Id and producing
    ''' ObjectType.
    ''' </summary>
    Public Class action_lineformat_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("lineformat", attributes, ExcelLineFormatType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelLineFormatType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            Dim parentObj As Object = o.Parent
            accessor.result = ObjectType.Result(parentObj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for a link format result. Its Parent member is resolved at run time like the
    ''' rest, so a link format object lacking Parent fails inside Execute, not in CanHandle.
    ''' </summary>
    Public Class action_linkformat_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("linkformat", attributes, ExcelLinkFormatType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelLinkFormatType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            Dim parentObj As Object = o.Parent
            accessor.result = ObjectType.Result(parentObj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for a single list column. The column's parent is wrapped as ObjectType rather
    ''' than as a list object, so action_listobject_parent does not accept the result.
    ''' </summary>
    Public Class action_listcolumn_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listcolumn", attributes, ExcelListColumnType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelListColumnType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            Dim parentObj As Object = o.Parent
            accessor.result = ObjectType.Result(parentObj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for the list columns collection, keyed on the plural ExcelListColumnsType.Id.
    ''' </summary>
    Public Class action_listcolumns_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listcolumns", attributes, ExcelListColumnsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelListColumnsType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            Dim parentObj As Object = o.Parent
            accessor.result = ObjectType.Result(parentObj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for a list data format result. The tag test and the untyped wrapping match the
    ''' other generic actions in this file.
    ''' </summary>
    Public Class action_listdataformat_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listdataformat", attributes, ExcelListDataFormatType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelListDataFormatType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            Dim parentObj As Object = o.Parent
            accessor.result = ObjectType.Result(parentObj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for a list object (table). Its parent is returned as ObjectType, so none of the
    ''' CanHandle checks in this file match it.
    ''' </summary>
    Public Class action_listobject_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listobject", attributes, ExcelListObjectType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only ExcelListObjectType.Id is accepted. A list objects collection, tagged
            ' ExcelListObjectsType.Id, is handled by the next class.
            If (accessor.prev.result.TypeId = ExcelListObjectType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            Dim parentObj As Object = o.Parent
            accessor.result = ObjectType.Result(parentObj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for the list objects collection. For example, a prev tagged
    ''' ExcelListObjectsType.Id yields its owner as an ObjectType result.
    ''' </summary>
    Public Class action_listobjects_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listobjects", attributes, ExcelListObjectsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelListObjectsType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            Dim parentObj As Object = o.Parent
            accessor.result = ObjectType.Result(parentObj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for one list row, keyed on the singular ExcelListRowType.Id.
    ''' </summary>
    Public Class action_listrow_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listrow", attributes, ExcelListRowType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelListRowType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            Dim parentObj As Object = o.Parent
            accessor.result = ObjectType.Result(parentObj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Parent step for the list rows collection, keyed on ExcelListRowsType.Id and producing a
    ''' generic ObjectType result like its singular counterpart.
    ''' </summary>
    Public Class action_listrows_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listrows", attributes, ExcelListRowsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelListRowsType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            Dim parentObj As Object = o.Parent
            accessor.result = ObjectType.Result(parentObj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    Partial Public Class action_mailer_parent
        Inherits ElementResolverAction

        ''' <summary>
        ''' The mailer action declares the same shape of metadata: it is named mailer, keyed on
        ''' ExcelMailerType.Id, and its output is declared as ObjectType.Id.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("mailer", attributes, ExcelMailerType.Id, ObjectType.Id)
        End Sub

    End Class

End Class
