' Resolves the application member on a family of Excel wrapper objects, with one small action
' class per source type, all nested inside ApplicationResolver. Each action works in two steps.
' CanHandle accepts an element only when the previous element's result carries that action's exact
' type id. Execute reads Application from the wrapped object by late binding, wraps it as a typed
' result, stores it on the accessor and marks the accessor resolved. Each constructor hands the
' base class a lowercase key, the accepted source type id and the produced type id, and these must
' agree with the id tested in CanHandle and the wrapper used in Execute.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel
Imports cyrevan.script.excel.types

Partial Public Class ApplicationResolver
     Inherits AbstractExcelResolver

    Partial Public Class action_multithreadedcalculation_application
        Inherits ElementResolverAction


        ''' <summary>
        ''' Decides from the previous element alone: True exactly when its result carries
        ''' ExcelMultiThreadedCalculationType.Id. The resolver, scope and context arguments are not
        ''' consulted. accessor.prev.result is read without a guard, so a previous element with a
        ''' result must exist before this is called.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelMultiThreadedCalculationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Execute does not repeat the type test, so it depends on CanHandle having matched first.
        ''' It uses only the accessor and leaves resolver, scope and context untouched.
        ''' </summary>
        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Application is read by late binding on the runtime object held as Object. The member
            ' is located only when this line runs, so a wrapped object lacking it fails here
            ' rather than at compile time.
            Dim result As Object = obj.Application

            ' Result pairs the raw application object with the application type id, so the next
            ' element in the chain sees a result whose TypeId selects actions that start from an
            ' application. The previous step's value stays reachable through accessor.prev.
            accessor.result = ExcelApplicationType.Result(result)
            ' Flagged only after result has been assigned, so the accessor reports itself resolved
            ' with the new value already in place.
            accessor.resolved = True

            ' Returns the same wrapped object just stored on the accessor, so the return value and
            ' accessor.result agree.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles a single name. The names collection has a separate action with its own type id, and
    ''' an element of one kind is not accepted by the other.
    ''' </summary>
    Public Class action_name_application
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' Arguments in order: the lowercase key, which matches the class name's prefix, then
            ' the accepted source id that CanHandle compares against, then the produced id that
            ' matches the wrapper used in Execute. Changing either id without the matching check
            ' or wrapper puts the declaration and the behaviour out of step.
            MyBase.New("name", attributes, ExcelNameType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Example: a previous result tagged ExcelNameType.Id yields True. One tagged
            ' ExcelNamesType.Id or ExcelApplicationType.Id yields False, because only equality
            ' with this single id is tested.
            If accessor.prev.result.TypeId = ExcelNameType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' The lookup is by member name on whatever object the wrapper holds, so the call
            ' itself does not depend on the object being a name; the earlier id check is what
            ' restricts it.
            Dim result As Object = obj.Application

            accessor.result = ExcelApplicationType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Action for the names collection: the collection object itself, not any item in it, is asked
    ''' for its application.
    ''' </summary>
    Public Class action_names_application
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' Source id ExcelNamesType.Id differs from the singular ExcelNameType.Id above.
            ' Swapping the two would make this action claim single names instead of collections.
            MyBase.New("names", attributes, ExcelNamesType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Matches only a result tagged with the collection id; no item lookup or index
            ' argument is involved on this path.
            If accessor.prev.result.TypeId = ExcelNamesType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Application

            ' Overwrites whatever accessor.result held before with the application wrapper, so the
            ' names collection remains available only through accessor.prev.
            accessor.result = ExcelApplicationType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Starts from an ODBC connection wrapper and produces an application wrapper, moving from a
    ''' connection up to the application object in one step.
    ''' </summary>
    Public Class action_odbcconnection_application
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' Key "odbcconnection" is paired with the connection id as input and the application
            ' id as output. The key string is passed as written and is not derived from either
            ' type.
            MyBase.New("odbcconnection", attributes, ExcelODBCConnectionType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelODBCConnectionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' No connection state is opened or checked; the only work is reading Application from
            ' the wrapped connection object.
            Dim result As Object = obj.Application

            accessor.result = ExcelApplicationType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Resolves the application for one ODBC error. The ODBC errors collection that follows has its
    ''' own action.
    ''' </summary>
    Public Class action_odbcerror_application
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("odbcerror", attributes, ExcelODBCErrorType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' A result tagged with the ODBC connection or ODBC errors id does not match here; each
            ' of the three ODBC types has exactly one action in this set.
            If accessor.prev.result.TypeId = ExcelODBCErrorType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Application

            accessor.result = ExcelApplicationType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same pattern applied to the ODBC errors collection.
    ''' </summary>
    Public Class action_odbcerrors_application
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("odbcerrors", attributes, ExcelODBCErrorsType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelODBCErrorsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Reads Application from the collection object itself, without enumerating or indexing any
        ''' of its errors.
        ''' </summary>
        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Application

            accessor.result = ExcelApplicationType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' OLE DB counterpart of the ODBC connection action, differing only in its key and accepted
    ''' type id.
    ''' </summary>
    Public Class action_oledbconnection_application
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("oledbconnection", attributes, ExcelOLEDBConnectionType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Exact match on ExcelOLEDBConnectionType.Id. An ODBC connection result carries a
            ' different id and is not accepted here despite the same shape.
            If accessor.prev.result.TypeId = ExcelOLEDBConnectionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Application

            ' The produced id is the application id whichever connection type was the input, so
            ' later steps cannot tell from the type alone which kind of connection the application
            ' came from.
            accessor.result = ExcelApplicationType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles one OLE DB error and is paired with the collection action that follows.
    ''' </summary>
    Public Class action_oledberror_application
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("oledberror", attributes, ExcelOLEDBErrorType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEDBErrorType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Only accessor is used; the resolver argument is never called, so this step starts no
        ''' further resolution of its own.
        ''' </summary>
        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Application

            accessor.result = ExcelApplicationType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' OLE DB errors collection mapped to the application.
    ''' </summary>
    Public Class action_oledberrors_application
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("oledberrors", attributes, ExcelOLEDBErrorsType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEDBErrorsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Application

            ' Same wrapper as the singular OLE DB error action, so the item and the collection
            ' both lead to an identically typed application result.
            accessor.result = ExcelApplicationType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Maps an OLE format object to its application.
    ''' </summary>
    Public Class action_oleformat_application
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' Key and source id both refer to the OLE format type; the produced id is again the
            ' application id.
            MyBase.New("oleformat", attributes, ExcelOLEFormatType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEFormatType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Late-bound read on the format object; Application is accessed as a property with no
            ' arguments.
            Dim result As Object = obj.Application

            accessor.result = ExcelApplicationType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Single OLE object mapped to its application.
    ''' </summary>
    Public Class action_oleobject_application
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Accepts only ExcelOLEObjectType.Id, so results tagged as OLE format or OLE objects
            ' go unmatched here.
            If accessor.prev.result.TypeId = ExcelOLEObjectType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Application

            accessor.result = ExcelApplicationType.Result(result)
            ' The accessor now carries the application wrapper in place of the OLE object it
            ' started with.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' OLE objects collection mapped to the application, kept apart from the single-object action
    ''' by its own type id.
    ''' </summary>
    Public Class action_oleobjects_application
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("oleobjects", attributes, ExcelOLEObjectsType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEObjectsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Application

            accessor.result = ExcelApplicationType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Outline object mapped to its application.
    ''' </summary>
    Public Class action_outline_application
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("outline", attributes, ExcelOutlineType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOutlineType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' The outline object is only read from. Nothing on it is changed before or after
            ' Application is fetched.
            Dim result As Object = obj.Application

            accessor.result = ExcelApplicationType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Page setup object mapped to its application.
    ''' </summary>
    Public Class action_pagesetup_application
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' The key "pagesetup" and ExcelPageSetupType.Id must stay paired with the id tested in
            ' CanHandle below, or the declared source and the accepted source would differ.
            MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPageSetupType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Application

            accessor.result = ExcelApplicationType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Single pane mapped to its application.
    ''' </summary>
    Public Class action_pane_application
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pane", attributes, ExcelPaneType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Example: a result tagged ExcelPaneType.Id gives True; ExcelPanesType.Id, the
            ' collection, gives False and belongs to the next action.
            If accessor.prev.result.TypeId = ExcelPaneType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Application

            accessor.result = ExcelApplicationType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Panes collection mapped to the application.
    ''' </summary>
    Public Class action_panes_application
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("panes", attributes, ExcelPanesType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPanesType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Application

            ' Wrapped with the application type exactly like the single pane action, so both paths
            ' end in the same result type.
            accessor.result = ExcelApplicationType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Single parameter mapped to its application.
    ''' </summary>
    Public Class action_parameter_application
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("parameter", attributes, ExcelParameterType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelParameterType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Reads Application from the parameter object itself, not from any value the parameter
            ' holds.
            Dim result As Object = obj.Application

            accessor.result = ExcelApplicationType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Parameters collection mapped to the application.
    ''' </summary>
    Public Class action_parameters_application
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("parameters", attributes, ExcelParametersType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only the collection id matches, so a single parameter result goes unmatched here.
            If accessor.prev.result.TypeId = ExcelParametersType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Application

            accessor.result = ExcelApplicationType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Single phonetic object mapped to its application.
    ''' </summary>
    Public Class action_phonetic_application
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("phonetic", attributes, ExcelPhoneticType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPhoneticType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Application

            accessor.result = ExcelApplicationType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Phonetics collection mapped to the application.
    ''' </summary>
    Public Class action_phonetics_application
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("phonetics", attributes, ExcelPhoneticsType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPhoneticsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result As Object = obj.Application

            ' Same wrapping and resolved flag as the other actions; the collection's items are not
            ' touched.
            accessor.result = ExcelApplicationType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' The one action in this set whose output is a generic object result. Its constructor's
    ''' produced id and the wrapper in Execute both use ObjectType, not the Excel application type.
    ''' </summary>
    Public Class action_pictureformat_application
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' The produced id is ObjectType.Id, matching the ObjectType.Result call in Execute.
            ' Changing only one of them would leave the declared output out of step with the
            ' actual result.
            MyBase.New("pictureformat", attributes, ExcelPictureFormatType.Id, cyrevan.script.common.ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPictureFormatType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' The value read is the same late-bound Application member as elsewhere; only how it
            ' is tagged differs.
            Dim result As Object = obj.Application

            ' Tagged as a generic object, so later steps that test for ExcelApplicationType.Id
            ' will not match this result even though the value came from Application.
            accessor.result = cyrevan.script.common.ObjectType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Pivot axis mapped to its application, producing the Excel application result type again.
    ''' </summary>
    Public Class action_pivotaxis_application
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotaxis", attributes, ExcelPivotAxisType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotAxisType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Late-bound read on the pivot axis object, located at run time like every other
            ' Application access in this set.
            Dim result As Object = obj.Application

            accessor.result = ExcelApplicationType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Partial Public Class action_pivotcache_application
        Inherits ElementResolverAction

        ''' <summary>
        ''' Registers the "pivotcache" key with the pivot cache type id as input and the application
        ''' id as output, in the same argument order as the other constructors.
        ''' </summary>
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, ExcelApplicationType.Id)
        End Sub
    End Class


End Class
