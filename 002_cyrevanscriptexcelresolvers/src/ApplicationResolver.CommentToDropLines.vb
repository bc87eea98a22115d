' Maps each of a set of Excel element types to the Application object that owns it, as one step in
' a script's chain of element navigation. Each nested action gives its base constructor a
' lowercase name, a source type id and ExcelApplicationType.Id. It accepts a step only when the
' previous step's result carries that source type id. Execute then reads the late-bound
' Application member of the previous result's object, wraps it with ExcelApplicationType.Result,
' stores it on the accessor, marks the accessor resolved and returns it. The actions hold no
' fields; all input and output passes through the ElementAccessor given to CanHandle and Execute.
Imports UIAOffice
Imports UIACore.Common
Imports UIACore.Script
Imports UIACore.Script.Formats
Imports UIACore.Script.Resolvers
Imports cyrevan.script.excel.filters
Imports cyrevan.script.common

Partial Public Class ApplicationResolver
    Inherits AbstractExcelResolver


    Partial Public Class action_comment_application
        Inherits ElementResolverAction

        ''' <summary>
        ''' Decides only from the type id of the previous step's result. The resolver, scope and
        ''' context arguments are not read, so any previous result tagged ExcelCommentType.Id is
        ''' accepted.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope, ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' The comparison assumes a previous step with a result exists. If accessor.prev or its
            ' result is Nothing, this line throws instead of returning False.
            If accessor.prev.result.TypeId = ExcelCommentType.Id Then

                Return True
            End If
            ' Any other type id, including ExcelCommentsType.Id for the collection, falls through
            ' to False here.
            Return False
        End Function

        ''' <summary>
        ''' Meant to run after CanHandle returned True, so the previous result's Obj is expected to
        ''' be the comment object the earlier step produced.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object

            ' Obj is held As Object, which makes the next member access late bound: Application is
            ' looked up at run time on whatever object is stored here.
            Dim prev As Object = accessor.prev.result.Obj

            ' If the stored object has no Application member, the late-bound call raises an
            ' exception at run time and nothing below runs. No type check is made first.
            Dim [next] As Object = prev.Application

            ' Wrapping tags the value with ExcelApplicationType's id, so the following step's
            ' CanHandle can match on the application type rather than on the raw object.
            accessor.result = ExcelApplicationType.Result([next])
            accessor.resolved = True
            ' Returns the stored field rather than a second wrapped value, so the caller and the
            ' accessor hold the same result object.
            Return accessor.result


        End Function
    End Class
    ''' <summary>
    ''' Same navigation for a comments collection: a step whose previous result is tagged
    ''' ExcelCommentsType.Id yields that collection's application.
    ''' </summary>
    Public Class action_comments_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The string names the action and the attributes pass through unchanged. The third id
            ' declares the accepted source type and must stay equal to the id tested in CanHandle,
            ' or the declared and the actually accepted types would differ.
            MyBase.New("comments", attributes, ExcelCommentsType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope, ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Example: a previous result tagged ExcelCommentsType.Id gives True. One tagged
            ' ExcelCommentType.Id (the single comment) gives False, because only exact id equality
            ' is checked.
            If accessor.prev.result.TypeId = ExcelCommentsType.Id Then

                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object

            ' Nothing is validated beyond the type id already checked in CanHandle; the object is
            ' used as stored by the previous step.
            Dim prev As Object = accessor.prev.result.Obj

            ' Late bound like every Execute here, so a missing Application member fails at run
            ' time, not at compile time.
            Dim [next] As Object = prev.Application

            accessor.result = ExcelApplicationType.Result([next])
            accessor.resolved = True
            ' The accessor now holds an application-typed result, which is what lets a further
            ' step chain from it.
            Return accessor.result


        End Function
    End Class
    ''' <summary>
    ''' Navigates from a condition value object to its application, following the same CanHandle and
    ''' Execute contract as the other actions.
    ''' </summary>
    Public Class action_conditionvalue_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The name "conditionvalue" and ExcelConditionValueType.Id describe the same source,
            ' and ExcelApplicationType.Id matches the type Execute wraps its result in.
            MyBase.New("conditionvalue", attributes, ExcelConditionValueType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope, ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only an exact match on ExcelConditionValueType.Id returns True; any other id gives
            ' False.
            If accessor.prev.result.TypeId = ExcelConditionValueType.Id Then

                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object

            Dim prev As Object = accessor.prev.result.Obj

            ' The Application member is resolved on the runtime object. Its value is passed to the
            ' wrapper without a Nothing check.
            Dim [next] As Object = prev.Application

            accessor.result = ExcelApplicationType.Result([next])
            ' Marks the step done so the accessor reports a result for this navigation step.
            accessor.resolved = True
            Return accessor.result


        End Function
    End Class
    ''' <summary>
    ''' Maps a connections collection to its application.
    ''' </summary>
    Public Class action_connections_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Source id ExcelConnectionsType.Id, target id ExcelApplicationType.Id, in the same
            ' argument order as every other constructor in this class.
            MyBase.New("connections", attributes, ExcelConnectionsType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope, ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' The single-connection type is not accepted here; only the collection id
            ' ExcelConnectionsType.Id passes.
            If accessor.prev.result.TypeId = ExcelConnectionsType.Id Then

                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object

            Dim prev As Object = accessor.prev.result.Obj

            ' The previous object is read but not replaced; the accessor gets a new result, while
            ' the previous step's result stays as it was.
            Dim [next] As Object = prev.Application

            accessor.result = ExcelApplicationType.Result([next])
            accessor.resolved = True
            ' The same object is both stored on the accessor and returned.
            Return accessor.result


        End Function
    End Class
    ''' <summary>
    ''' Maps a connector format object to its application.
    ''' </summary>
    Public Class action_connectorformat_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keeps the "connectorformat" name, ExcelConnectorFormatType.Id and the CanHandle
            ' check in step; renaming one without the others breaks the pairing.
            MyBase.New("connectorformat", attributes, ExcelConnectorFormatType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope, ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Example: a previous result tagged ExcelConnectorFormatType.Id yields True and
            ' Execute may run. Any other id yields False.
            If accessor.prev.result.TypeId = ExcelConnectorFormatType.Id Then

                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object

            Dim prev As Object = accessor.prev.result.Obj

            ' A run-time lookup, so a wrong object under this type id surfaces as an exception
            ' here.
            Dim [next] As Object = prev.Application

            accessor.result = ExcelApplicationType.Result([next])
            ' resolved is set only on the success path; no path in this method sets it to False.
            accessor.resolved = True
            Return accessor.result


        End Function
    End Class
    ''' <summary>
    ''' Maps a control format object to its application.
    ''' </summary>
    Public Class action_controlformat_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Pairs "controlformat" with ExcelControlFormatType.Id as the source and
            ' ExcelApplicationType.Id as the target.
            MyBase.New("controlformat", attributes, ExcelControlFormatType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope, ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' The arguments other than accessor are not used in the decision.
            If accessor.prev.result.TypeId = ExcelControlFormatType.Id Then

                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object

            Dim prev As Object = accessor.prev.result.Obj

            ' The value read here becomes the payload of the application result built on the next
            ' line.
            Dim [next] As Object = prev.Application

            accessor.result = ExcelApplicationType.Result([next])
            accessor.resolved = True
            Return accessor.result


        End Function
    End Class
    ''' <summary>
    ''' Maps a single cube field to its application.
    ''' </summary>
    Public Class action_cubefield_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The source id is the singular ExcelCubeFieldType.Id, which differs from the
            ' collection handled by action_cubefields_application.
            MyBase.New("cubefield", attributes, ExcelCubeFieldType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope, ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Because the singular and plural ids differ, exactly one of the two cube field
            ' actions returns True for a given previous result.
            If accessor.prev.result.TypeId = ExcelCubeFieldType.Id Then

                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object

            Dim prev As Object = accessor.prev.result.Obj

            ' Late-bound lookup of Application on the cube field object.
            Dim [next] As Object = prev.Application

            ' Replaces any result the accessor held before this call.
            accessor.result = ExcelApplicationType.Result([next])
            accessor.resolved = True
            Return accessor.result


        End Function
    End Class
    ''' <summary>
    ''' Maps a cube fields collection to its application.
    ''' </summary>
    Public Class action_cubefields_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' "cubefields" with ExcelCubeFieldsType.Id is the plural counterpart of the cubefield
            ' action above.
            MyBase.New("cubefields", attributes, ExcelCubeFieldsType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope, ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only ExcelCubeFieldsType.Id; the singular cube field id gives False.
            If accessor.prev.result.TypeId = ExcelCubeFieldsType.Id Then

                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object

            Dim prev As Object = accessor.prev.result.Obj

            ' The collection's own Application member is read; the individual fields are not
            ' visited.
            Dim [next] As Object = prev.Application

            accessor.result = ExcelApplicationType.Result([next])
            accessor.resolved = True
            Return accessor.result


        End Function
    End Class
    ''' <summary>
    ''' Maps a custom properties collection to its application.
    ''' </summary>
    Public Class action_customproperties_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Source ExcelCustomPropertiesType.Id and target ExcelApplicationType.Id; the
            ' attributes are forwarded as received.
            MyBase.New("customproperties", attributes, ExcelCustomPropertiesType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope, ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' The collection id is checked here; a single custom property is matched by the next
            ' action instead.
            If accessor.prev.result.TypeId = ExcelCustomPropertiesType.Id Then

                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object

            Dim prev As Object = accessor.prev.result.Obj

            ' Fails at run time if the stored object lacks an Application member.
            Dim [next] As Object = prev.Application

            accessor.result = ExcelApplicationType.Result([next])
            accessor.resolved = True
            Return accessor.result


        End Function
    End Class
    ''' <summary>
    ''' Maps a single custom property to its application.
    ''' </summary>
    Public Class action_customproperty_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Singular source id ExcelCustomPropertyType.Id, paired with the name
            ' "customproperty".
            MyBase.New("customproperty", attributes, ExcelCustomPropertyType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope, ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' True only for ExcelCustomPropertyType.Id.
            If accessor.prev.result.TypeId = ExcelCustomPropertyType.Id Then

                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object

            Dim prev As Object = accessor.prev.result.Obj

            Dim [next] As Object = prev.Application

            ' The application value is tagged before it is stored, so later steps see
            ' ExcelApplicationType.Id.
            accessor.result = ExcelApplicationType.Result([next])
            accessor.resolved = True
            Return accessor.result


        End Function
    End Class
    ''' <summary>
    ''' Maps a single custom view to its application.
    ''' </summary>
    Public Class action_customview_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' "customview" with ExcelCustomViewType.Id as the source type.
            MyBase.New("customview", attributes, ExcelCustomViewType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope, ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Singular custom view id only; the collection id is handled by
            ' action_customviews_application.
            If accessor.prev.result.TypeId = ExcelCustomViewType.Id Then

                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object

            Dim prev As Object = accessor.prev.result.Obj

            ' Reads Application from the custom view object held by the previous result.
            Dim [next] As Object = prev.Application

            accessor.result = ExcelApplicationType.Result([next])
            accessor.resolved = True
            Return accessor.result


        End Function
    End Class
    ''' <summary>
    ''' Maps a custom views collection to its application.
    ''' </summary>
    Public Class action_customviews_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Plural source id ExcelCustomViewsType.Id, kept in step with the check in CanHandle.
            MyBase.New("customviews", attributes, ExcelCustomViewsType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope, ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' True only for ExcelCustomViewsType.Id.
            If accessor.prev.result.TypeId = ExcelCustomViewsType.Id Then

                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object

            Dim prev As Object = accessor.prev.result.Obj

            Dim [next] As Object = prev.Application

            accessor.result = ExcelApplicationType.Result([next])
            ' Marks the accessor resolved after the application result has been stored.
            accessor.resolved = True
            Return accessor.result


        End Function
    End Class
    ''' <summary>
    ''' Maps a data bar object to its application.
    ''' </summary>
    Public Class action_databar_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' "databar" pairs with ExcelDatabarType.Id, spelled with a lowercase "bar" in the type
            ' name; the check in CanHandle uses the same identifier.
            MyBase.New("databar", attributes, ExcelDatabarType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope, ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Exact equality on ExcelDatabarType.Id decides the result.
            If accessor.prev.result.TypeId = ExcelDatabarType.Id Then

                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object

            Dim prev As Object = accessor.prev.result.Obj

            ' Late-bound read of the data bar's Application.
            Dim [next] As Object = prev.Application

            accessor.result = ExcelApplicationType.Result([next])
            accessor.resolved = True
            Return accessor.result


        End Function
    End Class
    ''' <summary>
    ''' Maps a single data label to its application.
    ''' </summary>
    Public Class action_datalabel_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Singular source id ExcelDataLabelType.Id under the name "datalabel".
            MyBase.New("datalabel", attributes, ExcelDataLabelType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope, ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only the singular data label id passes; the plural is matched by the next action.
            If accessor.prev.result.TypeId = ExcelDataLabelType.Id Then

                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object

            Dim prev As Object = accessor.prev.result.Obj

            Dim [next] As Object = prev.Application

            ' Result built with ExcelApplicationType.Result, as in every Execute here.
            accessor.result = ExcelApplicationType.Result([next])
            accessor.resolved = True
            Return accessor.result


        End Function
    End Class
    ''' <summary>
    ''' Maps a data labels collection to its application.
    ''' </summary>
    Public Class action_datalabels_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Plural source id ExcelDataLabelsType.Id under the name "datalabels".
            MyBase.New("datalabels", attributes, ExcelDataLabelsType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope, ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' True only for ExcelDataLabelsType.Id.
            If accessor.prev.result.TypeId = ExcelDataLabelsType.Id Then

                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object

            Dim prev As Object = accessor.prev.result.Obj

            ' The collection object's own Application is read; no individual label is accessed.
            Dim [next] As Object = prev.Application

            accessor.result = ExcelApplicationType.Result([next])
            accessor.resolved = True
            Return accessor.result


        End Function
    End Class
    ''' <summary>
    ''' Maps a data table object to its application.
    ''' </summary>
    Public Class action_datatable_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' "datatable" with ExcelDataTableType.Id as the source and ExcelApplicationType.Id as
            ' the target.
            MyBase.New("datatable", attributes, ExcelDataTableType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope, ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Exact match on ExcelDataTableType.Id.
            If accessor.prev.result.TypeId = ExcelDataTableType.Id Then

                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object

            Dim prev As Object = accessor.prev.result.Obj

            Dim [next] As Object = prev.Application

            ' Stores the tagged application so the chain can continue from it.
            accessor.result = ExcelApplicationType.Result([next])
            accessor.resolved = True
            Return accessor.result


        End Function
    End Class
    ''' <summary>
    ''' Maps a default web options object to its application.
    ''' </summary>
    Public Class action_defaultweboptions_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Source ExcelDefaultWebOptionsType.Id, named "defaultweboptions".
            MyBase.New("defaultweboptions", attributes, ExcelDefaultWebOptionsType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope, ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' True only for ExcelDefaultWebOptionsType.Id.
            If accessor.prev.result.TypeId = ExcelDefaultWebOptionsType.Id Then

                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object

            Dim prev As Object = accessor.prev.result.Obj

            ' Run-time lookup of Application on the web options object.
            Dim [next] As Object = prev.Application

            accessor.result = ExcelApplicationType.Result([next])
            accessor.resolved = True
            Return accessor.result


        End Function
    End Class
    ''' <summary>
    ''' Maps a single dialog to its application.
    ''' </summary>
    Public Class action_dialog_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Singular source id ExcelDialogType.Id, distinct from the dialogs collection below.
            MyBase.New("dialog", attributes, ExcelDialogType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope, ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only the singular dialog id passes.
            If accessor.prev.result.TypeId = ExcelDialogType.Id Then

                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object

            Dim prev As Object = accessor.prev.result.Obj

            Dim [next] As Object = prev.Application

            ' Wraps the dialog's application as an application-typed result.
            accessor.result = ExcelApplicationType.Result([next])
            accessor.resolved = True
            Return accessor.result


        End Function
    End Class
    ''' <summary>
    ''' Maps a dialogs collection to its application.
    ''' </summary>
    Public Class action_dialogs_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Plural source id ExcelDialogsType.Id under the name "dialogs".
            MyBase.New("dialogs", attributes, ExcelDialogsType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope, ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' True only for ExcelDialogsType.Id; a single dialog gives False.
            If accessor.prev.result.TypeId = ExcelDialogsType.Id Then

                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object

            Dim prev As Object = accessor.prev.result.Obj

            ' Reads Application from the collection object itself.
            Dim [next] As Object = prev.Application

            accessor.result = ExcelApplicationType.Result([next])
            accessor.resolved = True
            Return accessor.result


        End Function
    End Class
    ''' <summary>
    ''' Maps a dialog sheet view to its application.
    ''' </summary>
    Public Class action_dialogsheetview_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' "dialogsheetview" pairs with ExcelDialogSheetViewType.Id.
            MyBase.New("dialogsheetview", attributes, ExcelDialogSheetViewType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope, ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Exact match on ExcelDialogSheetViewType.Id.
            If accessor.prev.result.TypeId = ExcelDialogSheetViewType.Id Then

                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object

            Dim prev As Object = accessor.prev.result.Obj

            Dim [next] As Object = prev.Application

            ' Result tagged with the application type id for the next navigation step.
            accessor.result = ExcelApplicationType.Result([next])
            accessor.resolved = True
            Return accessor.result


        End Function
    End Class
    ''' <summary>
    ''' Maps a display unit label to its application.
    ''' </summary>
    Public Class action_displayunitlabel_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Source ExcelDisplayUnitLabelType.Id and the name "displayunitlabel".
            MyBase.New("displayunitlabel", attributes, ExcelDisplayUnitLabelType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope, ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' True only for ExcelDisplayUnitLabelType.Id.
            If accessor.prev.result.TypeId = ExcelDisplayUnitLabelType.Id Then

                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object

            Dim prev As Object = accessor.prev.result.Obj

            ' Late-bound Application read on the display unit label object.
            Dim [next] As Object = prev.Application

            accessor.result = ExcelApplicationType.Result([next])
            accessor.resolved = True
            Return accessor.result


        End Function
    End Class
    ''' <summary>
    ''' Maps a down bars object to its application.
    ''' </summary>
    Public Class action_downbars_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Source ExcelDownBarsType.Id under the name "downbars".
            MyBase.New("downbars", attributes, ExcelDownBarsType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope, ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Exact match on ExcelDownBarsType.Id.
            If accessor.prev.result.TypeId = ExcelDownBarsType.Id Then

                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object

            Dim prev As Object = accessor.prev.result.Obj

            Dim [next] As Object = prev.Application

            ' Stores the wrapped application on the accessor before flagging it resolved.
            accessor.result = ExcelApplicationType.Result([next])
            accessor.resolved = True
            Return accessor.result


        End Function
    End Class
    Partial Public Class action_droplines_application
        Inherits ElementResolverAction

        ''' <summary>
        ''' Declares the drop lines step, with ExcelDropLinesType.Id as the source, "droplines" as
        ''' the name and ExcelApplicationType.Id as the target, in the same argument order as the
        ''' other constructors.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("droplines", attributes, ExcelDropLinesType.Id, ExcelApplicationType.Id)
        End Sub

    End Class
End Class
