' Maps many Excel object kinds to the application object that owns them, with one resolver action
' per kind, all nested in ApplicationResolver. Each action checks in CanHandle that the previous
' step's result carries its kind's type Id. Execute then reads the late-bound Application property
' from that result's wrapped object. It wraps the value, stores it on the accessor, marks the step
' resolved and returns it, so accessor.result and the return value are the same object. Each
' constructor passes a key name and two type Ids, and these match the Id that CanHandle tests and
' the kind of result Execute builds.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Partial Public Class ApplicationResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_icon_application
        Inherits ElementResolverAction

        ''' <summary>
        ''' Accepts the step only when the previous result's TypeId equals ExcelIconType.Id and
        ''' returns False for every other Id. The resolver, scope and context arguments are not
        ''' read. accessor.prev and its result must already be set, or reading TypeId fails with a
        ''' NullReferenceException.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelIconType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Reads Application from the wrapped icon through late binding, so the member is found at
        ''' run time. An object without it raises MissingMemberException, and a Nothing Obj raises
        ''' NullReferenceException. The value is wrapped by ExcelApplicationType.Result, stored on
        ''' accessor.result and flagged resolved before the same object is returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim handler As Object = accessor.prev.result.Obj
            Dim newhandler As Object = handler.Application
            accessor.result = ExcelApplicationType.Result(newhandler)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Resolves "application" after a step whose result is an icon set. For example, a previous
    ''' result tagged ExcelIconSetType.Id passes CanHandle, and Execute yields that set's
    ''' Application wrapped as an application result.
    ''' </summary>
    Public Class action_iconset_application
        Inherits ElementResolverAction

        ''' <summary>
        ''' The key "iconset" and the two Ids fix what this action accepts and produces.
        ''' ExcelIconSetType.Id must stay equal to the Id tested in CanHandle, and
        ''' ExcelApplicationType.Id must stay equal to the wrapper used in Execute.
        ''' </summary>
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("iconset", attributes, ExcelIconSetType.Id, ExcelApplicationType.Id)
        End Sub
        ''' <summary>
        ''' Matching uses only the type Id of the previous result, never the wrapped object itself,
        ''' so any result tagged ExcelIconSetType.Id is accepted.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelIconSetType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Nothing is cached, so each call reads the property afresh from the wrapped object.
        ''' accessor.result is assigned before resolved is set, so when the step is marked done it
        ''' already holds the application value.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim handler As Object = accessor.prev.result.Obj
            Dim newhandler As Object = handler.Application
            accessor.result = ExcelApplicationType.Result(newhandler)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Resolves "application" when the previous step produced an icon set condition. It follows the
    ''' same accept, read and wrap sequence as the other actions here.
    ''' </summary>
    Public Class action_iconsetcondition_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The key "iconsetcondition" comes with ExcelIconSetConditionType.Id as the accepted
            ' Id and ExcelApplicationType.Id as the produced Id.
            MyBase.New("iconsetcondition", attributes, ExcelIconSetConditionType.Id, ExcelApplicationType.Id)
        End Sub
        ''' <summary>
        ''' Returns True only for ExcelIconSetConditionType.Id. An icon set or icon result is
        ''' declined here and handled by its own action.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelIconSetConditionType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' The Application value is read late-bound, so a failure on the underlying object surfaces
        ''' here as an exception and accessor.resolved is left unchanged.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim handler As Object = accessor.prev.result.Obj
            Dim newhandler As Object = handler.Application
            accessor.result = ExcelApplicationType.Result(newhandler)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Resolves "application" from a result holding an icon sets collection, which is distinct from
    ''' a single icon set.
    ''' </summary>
    Public Class action_iconsets_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' Declares ExcelIconSetsType.Id as the input kind. If it is changed, the check in
            ' CanHandle must change with it.
            MyBase.New("iconsets", attributes, ExcelIconSetsType.Id, ExcelApplicationType.Id)
        End Sub
        ''' <summary>
        ''' Only the TypeId of accessor.prev.result decides the match.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelIconSetsType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' The wrapper comes from ExcelApplicationType.Result, which matches the produced Id
        ''' declared in the constructor.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim handler As Object = accessor.prev.result.Obj
            Dim newhandler As Object = handler.Application
            accessor.result = ExcelApplicationType.Result(newhandler)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Resolves "application" after an interior result.
    ''' </summary>
    Public Class action_interior_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The key "interior" pairs with ExcelInteriorType.Id in and ExcelApplicationType.Id
            ' out.
            MyBase.New("interior", attributes, ExcelInteriorType.Id, ExcelApplicationType.Id)
        End Sub
        ''' <summary>
        ''' Declines every result whose TypeId differs from ExcelInteriorType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelInteriorType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' The same object is stored on the accessor and returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim handler As Object = accessor.prev.result.Obj
            Dim newhandler As Object = handler.Application
            accessor.result = ExcelApplicationType.Result(newhandler)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Resolves "application" after a leader lines result.
    ''' </summary>
    Public Class action_leaderlines_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The key "leaderlines", with ExcelLeaderLinesType.Id as input and the application Id
            ' as output.
            MyBase.New("leaderlines", attributes, ExcelLeaderLinesType.Id, ExcelApplicationType.Id)
        End Sub
        ''' <summary>
        ''' Matches on ExcelLeaderLinesType.Id only.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelLeaderLinesType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Late-bound read of Application, wrapped as an application result and marked resolved.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim handler As Object = accessor.prev.result.Obj
            Dim newhandler As Object = handler.Application
            accessor.result = ExcelApplicationType.Result(newhandler)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Resolves "application" after a legend result.
    ''' </summary>
    Public Class action_legend_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The key "legend" with ExcelLegendType.Id in and ExcelApplicationType.Id out. The
            ' legend entry and legend key kinds each have their own action.
            MyBase.New("legend", attributes, ExcelLegendType.Id, ExcelApplicationType.Id)
        End Sub
        ''' <summary>
        ''' Accepts only results tagged ExcelLegendType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelLegendType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Reads Application from the wrapped legend object at run time and stores the wrapped
        ''' value on the accessor.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim handler As Object = accessor.prev.result.Obj
            Dim newhandler As Object = handler.Application
            accessor.result = ExcelApplicationType.Result(newhandler)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Resolves "application" after a legend entries collection result.
    ''' </summary>
    Public Class action_legendentries_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The key "legendentries" pairs with ExcelLegendEntriesType.Id as the accepted Id.
            MyBase.New("legendentries", attributes, ExcelLegendEntriesType.Id, ExcelApplicationType.Id)
        End Sub
        ''' <summary>
        ''' A single legend entry, tagged ExcelLegendEntryType.Id, does not match here.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelLegendEntriesType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Builds the result through the same late-bound read and application wrapper.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim handler As Object = accessor.prev.result.Obj
            Dim newhandler As Object = handler.Application
            accessor.result = ExcelApplicationType.Result(newhandler)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Resolves "application" after a single legend entry result.
    ''' </summary>
    Public Class action_legendentry_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The key "legendentry" with ExcelLegendEntryType.Id in and the application Id out.
            MyBase.New("legendentry", attributes, ExcelLegendEntryType.Id, ExcelApplicationType.Id)
        End Sub
        ''' <summary>
        ''' Matches ExcelLegendEntryType.Id only.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelLegendEntryType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Stores the wrapped Application value, sets resolved, and returns the stored object.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim handler As Object = accessor.prev.result.Obj
            Dim newhandler As Object = handler.Application
            accessor.result = ExcelApplicationType.Result(newhandler)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Resolves "application" after a legend key result.
    ''' </summary>
    Public Class action_legendkey_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The key "legendkey" pairs with ExcelLegendKeyType.Id as input.
            MyBase.New("legendkey", attributes, ExcelLegendKeyType.Id, ExcelApplicationType.Id)
        End Sub
        ''' <summary>
        ''' Returns False for any TypeId other than ExcelLegendKeyType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelLegendKeyType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Late-bound Application read, wrapped with ExcelApplicationType.Result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim handler As Object = accessor.prev.result.Obj
            Dim newhandler As Object = handler.Application
            accessor.result = ExcelApplicationType.Result(newhandler)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Resolves "application" after a linear gradient result.
    ''' </summary>
    Public Class action_lineargradient_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The key "lineargradient" with ExcelLinearGradientType.Id in and
            ' ExcelApplicationType.Id out.
            MyBase.New("lineargradient", attributes, ExcelLinearGradientType.Id, ExcelApplicationType.Id)
        End Sub
        ''' <summary>
        ''' Matches ExcelLinearGradientType.Id only.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelLinearGradientType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Same read, wrap, store and flag sequence as the other actions.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim handler As Object = accessor.prev.result.Obj
            Dim newhandler As Object = handler.Application
            accessor.result = ExcelApplicationType.Result(newhandler)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Unlike its neighbours, this action yields a generic object result rather than an application
    ''' result. The Application value of a line format is wrapped with ObjectType.Result.
    ''' </summary>
    Public Class action_lineformat_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' Declares ObjectType.Id as the produced Id, which agrees with the ObjectType.Result
            ' wrapper in Execute. Changing either one without the other would leave the declared
            ' and actual result kinds out of step.
            MyBase.New("lineformat", attributes, ExcelLineFormatType.Id, ObjectType.Id)
        End Sub
        ''' <summary>
        ''' Accepts only results tagged ExcelLineFormatType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelLineFormatType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' The Application value is read late-bound as elsewhere, but it is wrapped by
        ''' ObjectType.Result instead of ExcelApplicationType.Result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim handler As Object = accessor.prev.result.Obj
            Dim newhandler As Object = handler.Application
            accessor.result = ObjectType.Result(newhandler)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Resolves "application" after a link format result.
    ''' </summary>
    Public Class action_linkformat_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The key "linkformat" with ExcelLinkFormatType.Id in and the application Id out.
            MyBase.New("linkformat", attributes, ExcelLinkFormatType.Id, ExcelApplicationType.Id)
        End Sub
        ''' <summary>
        ''' Matches ExcelLinkFormatType.Id only.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelLinkFormatType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Wraps the late-bound Application value as an application result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim handler As Object = accessor.prev.result.Obj
            Dim newhandler As Object = handler.Application
            accessor.result = ExcelApplicationType.Result(newhandler)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Resolves "application" after a single list column result.
    ''' </summary>
    Public Class action_listcolumn_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The key "listcolumn" pairs with ExcelListColumnType.Id.
            MyBase.New("listcolumn", attributes, ExcelListColumnType.Id, ExcelApplicationType.Id)
        End Sub
        ''' <summary>
        ''' The list columns collection has its own Id and is not accepted here.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelListColumnType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Stores and returns the wrapped Application value, marking the step resolved.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim handler As Object = accessor.prev.result.Obj
            Dim newhandler As Object = handler.Application
            accessor.result = ExcelApplicationType.Result(newhandler)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Resolves "application" after a list columns collection result.
    ''' </summary>
    Public Class action_listcolumns_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The key "listcolumns" with ExcelListColumnsType.Id in and ExcelApplicationType.Id
            ' out.
            MyBase.New("listcolumns", attributes, ExcelListColumnsType.Id, ExcelApplicationType.Id)
        End Sub
        ''' <summary>
        ''' Matches ExcelListColumnsType.Id only.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelListColumnsType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Same late-bound read and application wrapping.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim handler As Object = accessor.prev.result.Obj
            Dim newhandler As Object = handler.Application
            accessor.result = ExcelApplicationType.Result(newhandler)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Resolves "application" after a list data format result.
    ''' </summary>
    Public Class action_listdataformat_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The key "listdataformat" pairs with ExcelListDataFormatType.Id as input.
            MyBase.New("listdataformat", attributes, ExcelListDataFormatType.Id, ExcelApplicationType.Id)
        End Sub
        ''' <summary>
        ''' Declines every other TypeId.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelListDataFormatType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Reads Application at run time from the wrapped data format object.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim handler As Object = accessor.prev.result.Obj
            Dim newhandler As Object = handler.Application
            accessor.result = ExcelApplicationType.Result(newhandler)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Resolves "application" after a single list object result.
    ''' </summary>
    Public Class action_listobject_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The key "listobject" with ExcelListObjectType.Id in and the application Id out.
            MyBase.New("listobject", attributes, ExcelListObjectType.Id, ExcelApplicationType.Id)
        End Sub
        ''' <summary>
        ''' The list objects collection is tagged differently and does not match here.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelListObjectType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Wraps, stores, flags and returns the Application value.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim handler As Object = accessor.prev.result.Obj
            Dim newhandler As Object = handler.Application
            accessor.result = ExcelApplicationType.Result(newhandler)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Resolves "application" after a list objects collection result.
    ''' </summary>
    Public Class action_listobjects_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The key "listobjects" pairs with ExcelListObjectsType.Id.
            MyBase.New("listobjects", attributes, ExcelListObjectsType.Id, ExcelApplicationType.Id)
        End Sub
        ''' <summary>
        ''' Matches ExcelListObjectsType.Id only.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelListObjectsType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Late-bound Application read wrapped as an application result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim handler As Object = accessor.prev.result.Obj
            Dim newhandler As Object = handler.Application
            accessor.result = ExcelApplicationType.Result(newhandler)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Resolves "application" after a single list row result.
    ''' </summary>
    Public Class action_listrow_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The key "listrow" with ExcelListRowType.Id in and ExcelApplicationType.Id out.
            MyBase.New("listrow", attributes, ExcelListRowType.Id, ExcelApplicationType.Id)
        End Sub
        ''' <summary>
        ''' Accepts only ExcelListRowType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelListRowType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Same accept, read and wrap sequence, ending with accessor.resolved set to True.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim handler As Object = accessor.prev.result.Obj
            Dim newhandler As Object = handler.Application
            accessor.result = ExcelApplicationType.Result(newhandler)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Resolves "application" after a list rows collection result.
    ''' </summary>
    Public Class action_listrows_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The key "listrows" pairs with ExcelListRowsType.Id.
            MyBase.New("listrows", attributes, ExcelListRowsType.Id, ExcelApplicationType.Id)
        End Sub
        ''' <summary>
        ''' Matches ExcelListRowsType.Id only.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelListRowsType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Reads and wraps the Application value of the collection.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim handler As Object = accessor.prev.result.Obj
            Dim newhandler As Object = handler.Application
            accessor.result = ExcelApplicationType.Result(newhandler)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Resolves "application" after a mailer result.
    ''' </summary>
    Public Class action_mailer_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The key "mailer" with ExcelMailerType.Id in and the application Id out.
            MyBase.New("mailer", attributes, ExcelMailerType.Id, ExcelApplicationType.Id)
        End Sub
        ''' <summary>
        ''' Matches ExcelMailerType.Id only.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelMailerType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Late-bound Application read, wrapped and stored on the accessor.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim handler As Object = accessor.prev.result.Obj
            Dim newhandler As Object = handler.Application
            accessor.result = ExcelApplicationType.Result(newhandler)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Resolves "application" after a module view result.
    ''' </summary>
    Public Class action_moduleview_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The key "moduleview" pairs with ExcelModuleViewType.Id as input.
            MyBase.New("moduleview", attributes, ExcelModuleViewType.Id, ExcelApplicationType.Id)
        End Sub
        ''' <summary>
        ''' Accepts only ExcelModuleViewType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelModuleViewType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Same read, wrap and resolve sequence, returning the stored result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim handler As Object = accessor.prev.result.Obj
            Dim newhandler As Object = handler.Application
            accessor.result = ExcelApplicationType.Result(newhandler)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    Partial Public Class action_multithreadedcalculation_application
        Inherits ElementResolverAction

        ''' <summary>
        ''' Registers the key "multithreadedcalculation" with ExcelMultiThreadedCalculationType.Id
        ''' as the accepted Id and ExcelApplicationType.Id as the produced Id, in the same order as
        ''' the other constructors.
        ''' </summary>
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("multithreadedcalculation", attributes, ExcelMultiThreadedCalculationType.Id, ExcelApplicationType.Id)
        End Sub

    End Class
End Class
