' Supplies the "parent" step of the script resolver for a set of Excel object types. Each nested
' action accepts only values whose TypeId equals its one Excel type Id, reads that value's Parent,
' and hands it on as a generic object result. CanHandle and Execute share state only through the
' accessor: CanHandle reads accessor.prev.result, and Execute reads the same value, writes
' accessor.result and sets accessor.resolved. Execute repeats no type test; the Id check lives
' only in CanHandle. The constructors pass the base class a lower-case name, the attributes, the
' source type Id and ObjectType.Id.
Imports cyrevan.script.common

Partial Public Class ParentResolver
   Inherits AbstractExcelResolver

   Partial Public Class action_mailer_parent
      Inherits ElementResolverAction

      ''' <summary>
      ''' The match is by exact equality of TypeId, so a value carrying any other Id is refused even
      ''' if it is related. Both accessor.prev and its result are dereferenced without a check, so
      ''' Nothing in either throws NullReferenceException instead of returning False.
      ''' </summary>
      Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         If accessor.prev.result.TypeId = ExcelMailerType.Id Then Return True
         Return False
      End Function

      ''' <summary>
      ''' Takes the object held by the previous step, reads its Parent and stores it on the
      ''' accessor. The value returned is the same object now held in accessor.result.
      ''' </summary>
      Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
         Dim sender = accessor.prev.result.Obj
         ' Whatever Parent yields, including Nothing, goes straight into ObjectType.Result with no
         ' check here.
         Dim node = sender.Parent

         ' The parent is wrapped as a generic object result, so a later step sees ObjectType's Id
         ' rather than an Excel type Id. This matches the ObjectType.Id that the sibling
         ' constructors pass as the last base argument.
         accessor.result = ObjectType.Result(node)
         ' The flag is raised only after accessor.result is filled, so code that reads resolved
         ' finds the parent already stored.
         accessor.resolved = True
         Return accessor.result
      End Function
   End Class

   Partial Public Class action_phonetics_parent
      Inherits ElementResolverAction

      ''' <summary>
      ''' The name "phonetics" is passed with ExcelPhoneticsType.Id, the same Id that CanHandle
      ''' compares against, and ObjectType.Id as the last argument.
      ''' </summary>
      Public Sub New(attributes As ResolverActionAttributes)
         MyBase.New("phonetics", attributes, ExcelPhoneticsType.Id, ObjectType.Id)
      End Sub

      ''' <summary>
      ''' Example: a previous result with TypeId = ExcelPhoneticsType.Id returns True. One with
      ''' ExcelPhoneticType.Id, the singular type, returns False here and is taken by
      ''' action_phonetic_parent at the end of the file.
      ''' </summary>
      Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         If accessor.prev.result.TypeId = ExcelPhoneticsType.Id Then Return True
         Return False
      End Function

   End Class

   ''' <summary>
   ''' Every class from here down has the same three parts: the constructor names the source type,
   ''' CanHandle tests it, and Execute returns the parent as an object result.
   ''' </summary>
   Public Class action_moduleview_parent
      Inherits ElementResolverAction

      ''' <summary>
      ''' The string and the type Id must name the same Excel type that CanHandle tests. Otherwise
      ''' the action is described under one type but accepts another.
      ''' </summary>
      Public Sub New(attributes As ResolverActionAttributes)
         MyBase.New("moduleview", attributes, ExcelModuleViewType.Id, ObjectType.Id)
      End Sub

      ''' <summary>
      ''' Only a previous result typed ExcelModuleViewType.Id passes. A missing previous step throws
      ''' rather than returning False.
      ''' </summary>
      Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         If accessor.prev.result.TypeId = ExcelModuleViewType.Id Then Return True
         Return False
      End Function

      ''' <summary>
      ''' The steps are in a fixed order: read the source object, fetch Parent, wrap it, store it,
      ''' mark the accessor resolved, return it.
      ''' </summary>
      Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
         Dim sender = accessor.prev.result.Obj
         Dim node = sender.Parent

         accessor.result = ObjectType.Result(node)
         accessor.resolved = True
         Return accessor.result
      End Function
   End Class

   ''' <summary>
   ''' Parent step for values typed ExcelMultiThreadedCalculationType.Id. Its body is identical to
   ''' the module-view action except for the Id it tests.
   ''' </summary>
   Public Class action_multithreadedcalculation_parent
      Inherits ElementResolverAction

      Public Sub New(attributes As ResolverActionAttributes)
         MyBase.New("multithreadedcalculation", attributes, ExcelMultiThreadedCalculationType.Id, ObjectType.Id)
      End Sub

      Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         ' A single equality test, so the action claims exactly one type Id and no other.
         If accessor.prev.result.TypeId = ExcelMultiThreadedCalculationType.Id Then Return True
         Return False
      End Function

      Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
         Dim sender = accessor.prev.result.Obj
         Dim node = sender.Parent

         ' Storing on the accessor as well as returning makes the parent available both to the
         ' caller of Execute and to whatever reads accessor.result later.
         accessor.result = ObjectType.Result(node)
         accessor.resolved = True
         Return accessor.result
      End Function
   End Class

   ''' <summary>
   ''' Handles a single name value. The collection type has its own action just below, with a
   ''' different Id.
   ''' </summary>
   Public Class action_name_parent
      Inherits ElementResolverAction

      Public Sub New(attributes As ResolverActionAttributes)
         MyBase.New("name", attributes, ExcelNameType.Id, ObjectType.Id)
      End Sub

      Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         ' Example: TypeId = ExcelNameType.Id gives True. TypeId = ExcelNamesType.Id gives False,
         ' and action_names_parent answers for it instead.
         If accessor.prev.result.TypeId = ExcelNameType.Id Then Return True
         Return False
      End Function

      Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
         Dim sender = accessor.prev.result.Obj
         Dim node = sender.Parent

         ' The parent is never narrowed back to an Excel type here, so a following step has to
         ' work from the ObjectType result.
         accessor.result = ObjectType.Result(node)
         accessor.resolved = True
         Return accessor.result
      End Function
   End Class

   ''' <summary>
   ''' The collection counterpart of action_name_parent. The two share no code or state and differ
   ''' only in the Id they test.
   ''' </summary>
   Public Class action_names_parent
      Inherits ElementResolverAction

      Public Sub New(attributes As ResolverActionAttributes)
         MyBase.New("names", attributes, ExcelNamesType.Id, ObjectType.Id)
      End Sub

      Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         ' Because the test is on TypeId rather than on the .NET type of Obj, a value is routed by
         ' the Id it was tagged with when it was produced.
         If accessor.prev.result.TypeId = ExcelNamesType.Id Then Return True
         Return False
      End Function

      Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
         Dim sender = accessor.prev.result.Obj
         Dim node = sender.Parent

         accessor.result = ObjectType.Result(node)
         accessor.resolved = True
         Return accessor.result
      End Function
   End Class

   ''' <summary>
   ''' Parent step for ODBC connection values. It takes no part in the ODBC error actions that
   ''' follow.
   ''' </summary>
   Public Class action_odbcconnection_parent
      Inherits ElementResolverAction

      Public Sub New(attributes As ResolverActionAttributes)
         MyBase.New("odbcconnection", attributes, ExcelODBCConnectionType.Id, ObjectType.Id)
      End Sub

      Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         ' Accepts only ExcelODBCConnectionType.Id. The result's Obj is not inspected until
         ' Execute runs.
         If accessor.prev.result.TypeId = ExcelODBCConnectionType.Id Then Return True
         Return False
      End Function

      Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
         Dim sender = accessor.prev.result.Obj
         Dim node = sender.Parent

         ' Execute trusts that Obj exposes Parent. Reading it on an object without that member
         ' fails at this point.
         accessor.result = ObjectType.Result(node)
         accessor.resolved = True
         Return accessor.result
      End Function
   End Class

   ''' <summary>
   ''' Handles one ODBC error item. The collection form is the next class.
   ''' </summary>
   Public Class action_odbcerror_parent
      Inherits ElementResolverAction

      Public Sub New(attributes As ResolverActionAttributes)
         MyBase.New("odbcerror", attributes, ExcelODBCErrorType.Id, ObjectType.Id)
      End Sub

      Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         ' Example: TypeId = ExcelODBCErrorType.Id gives True. ExcelODBCErrorsType.Id gives False
         ' here and True in action_odbcerrors_parent.
         If accessor.prev.result.TypeId = ExcelODBCErrorType.Id Then Return True
         Return False
      End Function

      Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
         Dim sender = accessor.prev.result.Obj
         Dim node = sender.Parent

         accessor.result = ObjectType.Result(node)
         accessor.resolved = True
         Return accessor.result
      End Function
   End Class

   ''' <summary>
   ''' Handles the ODBC error collection.
   ''' </summary>
   Public Class action_odbcerrors_parent
      Inherits ElementResolverAction

      Public Sub New(attributes As ResolverActionAttributes)
         MyBase.New("odbcerrors", attributes, ExcelODBCErrorsType.Id, ObjectType.Id)
      End Sub

      Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         If accessor.prev.result.TypeId = ExcelODBCErrorsType.Id Then Return True
         Return False
      End Function

      Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
         Dim sender = accessor.prev.result.Obj
         Dim node = sender.Parent

         ' The same wrapping as the item action, so the item and the collection both lead to an
         ' object result for their parent.
         accessor.result = ObjectType.Result(node)
         accessor.resolved = True
         Return accessor.result
      End Function
   End Class

   ''' <summary>
   ''' Parent step for OLE DB connection values, kept separate from the ODBC connection action by
   ''' its own type Id.
   ''' </summary>
   Public Class action_oledbconnection_parent
      Inherits ElementResolverAction

      Public Sub New(attributes As ResolverActionAttributes)
         MyBase.New("oledbconnection", attributes, ExcelOLEDBConnectionType.Id, ObjectType.Id)
      End Sub

      Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         ' ExcelOLEDBConnectionType.Id and ExcelODBCConnectionType.Id are tested by different
         ' classes, so each connection type reaches only its own action.
         If accessor.prev.result.TypeId = ExcelOLEDBConnectionType.Id Then Return True
         Return False
      End Function

      Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
         Dim sender = accessor.prev.result.Obj
         Dim node = sender.Parent

         accessor.result = ObjectType.Result(node)
         accessor.resolved = True
         Return accessor.result
      End Function
   End Class

   ''' <summary>
   ''' Handles one OLE DB error item. The collection form follows.
   ''' </summary>
   Public Class action_oledberror_parent
      Inherits ElementResolverAction

      Public Sub New(attributes As ResolverActionAttributes)
         MyBase.New("oledberror", attributes, ExcelOLEDBErrorType.Id, ObjectType.Id)
      End Sub

      Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         ' Example: TypeId = ExcelOLEDBErrorType.Id gives True. ExcelOLEDBErrorsType.Id gives
         ' False and is claimed by the next class.
         If accessor.prev.result.TypeId = ExcelOLEDBErrorType.Id Then Return True
         Return False
      End Function

      Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
         Dim sender = accessor.prev.result.Obj
         Dim node = sender.Parent

         accessor.result = ObjectType.Result(node)
         accessor.resolved = True
         Return accessor.result
      End Function
   End Class

   ''' <summary>
   ''' Handles the OLE DB error collection.
   ''' </summary>
   Public Class action_oledberrors_parent
      Inherits ElementResolverAction

      Public Sub New(attributes As ResolverActionAttributes)
         MyBase.New("oledberrors", attributes, ExcelOLEDBErrorsType.Id, ObjectType.Id)
      End Sub

      Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         If accessor.prev.result.TypeId = ExcelOLEDBErrorsType.Id Then Return True
         Return False
      End Function

      Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
         Dim sender = accessor.prev.result.Obj
         Dim node = sender.Parent

         ' resolved is set unconditionally once the result is stored. Execute has no path that
         ' leaves the accessor unresolved, short of an exception while reading Parent.
         accessor.result = ObjectType.Result(node)
         accessor.resolved = True
         Return accessor.result
      End Function
   End Class

   ''' <summary>
   ''' Parent step for OLE format values. It is unrelated to the OLE object actions, which test
   ''' their own Ids.
   ''' </summary>
   Public Class action_oleformat_parent
      Inherits ElementResolverAction

      Public Sub New(attributes As ResolverActionAttributes)
         MyBase.New("oleformat", attributes, ExcelOLEFormatType.Id, ObjectType.Id)
      End Sub

      Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         ' Accepts only ExcelOLEFormatType.Id.
         If accessor.prev.result.TypeId = ExcelOLEFormatType.Id Then Return True
         Return False
      End Function

      Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
         Dim sender = accessor.prev.result.Obj
         Dim node = sender.Parent

         accessor.result = ObjectType.Result(node)
         accessor.resolved = True
         Return accessor.result
      End Function
   End Class

   ''' <summary>
   ''' Handles one OLE object. The collection form follows.
   ''' </summary>
   Public Class action_oleobject_parent
      Inherits ElementResolverAction

      Public Sub New(attributes As ResolverActionAttributes)
         MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, ObjectType.Id)
      End Sub

      Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         ' Example: TypeId = ExcelOLEObjectType.Id gives True. ExcelOLEObjectsType.Id gives False
         ' and goes to action_oleobjects_parent.
         If accessor.prev.result.TypeId = ExcelOLEObjectType.Id Then Return True
         Return False
      End Function

      Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
         Dim sender = accessor.prev.result.Obj
         Dim node = sender.Parent

         accessor.result = ObjectType.Result(node)
         accessor.resolved = True
         Return accessor.result
      End Function
   End Class

   ''' <summary>
   ''' Handles the OLE object collection.
   ''' </summary>
   Public Class action_oleobjects_parent
      Inherits ElementResolverAction

      Public Sub New(attributes As ResolverActionAttributes)
         MyBase.New("oleobjects", attributes, ExcelOLEObjectsType.Id, ObjectType.Id)
      End Sub

      Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         If accessor.prev.result.TypeId = ExcelOLEObjectsType.Id Then Return True
         Return False
      End Function

      Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
         Dim sender = accessor.prev.result.Obj
         Dim node = sender.Parent

         ' The parent of a collection is wrapped like any other parent, with no distinction
         ' between item and collection results.
         accessor.result = ObjectType.Result(node)
         accessor.resolved = True
         Return accessor.result
      End Function
   End Class

   ''' <summary>
   ''' Parent step for outline values.
   ''' </summary>
   Public Class action_outline_parent
      Inherits ElementResolverAction

      Public Sub New(attributes As ResolverActionAttributes)
         MyBase.New("outline", attributes, ExcelOutlineType.Id, ObjectType.Id)
      End Sub

      Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         ' Equality on a single Id means a new outline-like type needs its own action; it is not
         ' picked up here.
         If accessor.prev.result.TypeId = ExcelOutlineType.Id Then Return True
         Return False
      End Function

      Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
         Dim sender = accessor.prev.result.Obj
         Dim node = sender.Parent

         accessor.result = ObjectType.Result(node)
         accessor.resolved = True
         Return accessor.result
      End Function
   End Class

   ''' <summary>
   ''' Parent step for page setup values.
   ''' </summary>
   Public Class action_pagesetup_parent
      Inherits ElementResolverAction

      Public Sub New(attributes As ResolverActionAttributes)
         MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, ObjectType.Id)
      End Sub

      Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         If accessor.prev.result.TypeId = ExcelPageSetupType.Id Then Return True
         Return False
      End Function

      Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
         Dim sender = accessor.prev.result.Obj
         Dim node = sender.Parent

         ' Execute changes only the accessor's own fields. The object it reads from is not
         ' modified.
         accessor.result = ObjectType.Result(node)
         accessor.resolved = True
         Return accessor.result
      End Function
   End Class

   ''' <summary>
   ''' Handles one pane. The panes collection follows.
   ''' </summary>
   Public Class action_pane_parent
      Inherits ElementResolverAction

      Public Sub New(attributes As ResolverActionAttributes)
         MyBase.New("pane", attributes, ExcelPaneType.Id, ObjectType.Id)
      End Sub

      Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         ' Example: TypeId = ExcelPaneType.Id gives True. ExcelPanesType.Id gives False here and
         ' is taken by action_panes_parent.
         If accessor.prev.result.TypeId = ExcelPaneType.Id Then Return True
         Return False
      End Function

      Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
         Dim sender = accessor.prev.result.Obj
         Dim node = sender.Parent

         accessor.result = ObjectType.Result(node)
         accessor.resolved = True
         Return accessor.result
      End Function
   End Class

   ''' <summary>
   ''' Handles the pane collection.
   ''' </summary>
   Public Class action_panes_parent
      Inherits ElementResolverAction

      Public Sub New(attributes As ResolverActionAttributes)
         MyBase.New("panes", attributes, ExcelPanesType.Id, ObjectType.Id)
      End Sub

      Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         If accessor.prev.result.TypeId = ExcelPanesType.Id Then Return True
         Return False
      End Function

      Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
         Dim sender = accessor.prev.result.Obj
         Dim node = sender.Parent

         accessor.result = ObjectType.Result(node)
         accessor.resolved = True
         Return accessor.result
      End Function
   End Class

   ''' <summary>
   ''' Handles one parameter. The parameters collection follows.
   ''' </summary>
   Public Class action_parameter_parent
      Inherits ElementResolverAction

      Public Sub New(attributes As ResolverActionAttributes)
         MyBase.New("parameter", attributes, ExcelParameterType.Id, ObjectType.Id)
      End Sub

      Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         ' Example: TypeId = ExcelParameterType.Id gives True. ExcelParametersType.Id gives False
         ' and is taken by the next class.
         If accessor.prev.result.TypeId = ExcelParameterType.Id Then Return True
         Return False
      End Function

      Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
         Dim sender = accessor.prev.result.Obj
         Dim node = sender.Parent

         accessor.result = ObjectType.Result(node)
         accessor.resolved = True
         Return accessor.result
      End Function
   End Class

   ''' <summary>
   ''' Handles the parameter collection.
   ''' </summary>
   Public Class action_parameters_parent
      Inherits ElementResolverAction

      Public Sub New(attributes As ResolverActionAttributes)
         MyBase.New("parameters", attributes, ExcelParametersType.Id, ObjectType.Id)
      End Sub

      Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         If accessor.prev.result.TypeId = ExcelParametersType.Id Then Return True
         Return False
      End Function

      Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
         Dim sender = accessor.prev.result.Obj
         Dim node = sender.Parent

         accessor.result = ObjectType.Result(node)
         accessor.resolved = True
         Return accessor.result
      End Function
   End Class

   ''' <summary>
   ''' Handles the singular phonetic type, distinct from the phonetics action near the top of the
   ''' file.
   ''' </summary>
   Public Class action_phonetic_parent
      Inherits ElementResolverAction

      Public Sub New(attributes As ResolverActionAttributes)
         MyBase.New("phonetic", attributes, ExcelPhoneticType.Id, ObjectType.Id)
      End Sub

      Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         ' Only ExcelPhoneticType.Id passes. A value typed ExcelPhoneticsType.Id is left to
         ' action_phonetics_parent.
         If accessor.prev.result.TypeId = ExcelPhoneticType.Id Then Return True
         Return False
      End Function

      Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
         Dim sender = accessor.prev.result.Obj
         Dim node = sender.Parent

         ' As in every Execute in this file, the parent is stored as an ObjectType result and then
         ' returned.
         accessor.result = ObjectType.Result(node)
         accessor.resolved = True
         Return accessor.result
      End Function
   End Class


End Class
