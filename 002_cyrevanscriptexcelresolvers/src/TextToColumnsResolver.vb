' Exposes Excel's Range.TextToColumns as a chainable script element that works on a value already
' resolved to an Excel range. InitializeMetadata registers one action that declares fourteen
' positional parameters. When a script reaches this element, the nested action's CanHandle checks
' that the previous link in the chain produced a range. Execute then parses however many arguments
' the accessor carries and forwards them, in order, to TextToColumns on the underlying object. It
' wraps the return value as a generic object result and marks the accessor resolved, so the next
' link can consume it.
Imports cyrevan.script.common
Imports UIAOffice.ExcelApp

''' <summary>
''' The MEF Export attribute publishes the class under the IElementResolver contract, so a
''' composition container collecting IElementResolver exports can find it without any explicit
''' registration code.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class TextToColumnsResolver
   Inherits AbstractExcelResolver

#Region "action_range_texttocolumns"
   ''' <summary>
   ''' The single action behind this resolver. It holds no state of its own and works entirely
   ''' through the accessor it is handed, reading the prior result and writing the new result and
   ''' resolved flag.
   ''' </summary>
   Public Class action_range_texttocolumns
      Inherits ElementResolverAction

      ''' <summary>
      ''' The base constructor receives the literal "range", the caller's attributes
      ''' (InitializeMetadata passes Nothing), the range type id and the object type id. Those two
      ''' ids are the same values the outer resolver reports as SubjectTypeIds and ResultTypeIds.
      ''' </summary>
      Public Sub New(attributes As ResolverActionAttributes)
         MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
      End Sub

      ''' <summary>
      ''' The decision rests only on the type id of the previous accessor's result; resolver, scope
      ''' and context are ignored. The check reads accessor.prev.result directly, so it assumes the
      ''' accessor has a predecessor that already holds a result.
      ''' </summary>
      Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         If accessor.prev.result.TypeId = ExcelRangeType.Id Then
            Return True
         End If
         Return False
      End Function

      ''' <summary>
      ''' The branches test HasNParams from zero upward, and the first match wins. If none matches,
      ''' for example with more than fourteen arguments, nothing is invoked, resolved is left as it
      ''' was and whatever accessor.result already held is returned.
      ''' </summary>
      Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
         ' Because obj is typed As Object, each TextToColumns call below is late-bound. The
         ' argument count and the argument types are therefore checked at run time by the object
         ' itself, not by the compiler.
         Dim obj As Object
         ' With no arguments, TextToColumns is called bare, so every setting comes from the
         ' callee's own defaults.
         If accessor.Has0Params Then
            obj = accessor.prev.result.Obj
            Dim xresult = obj.TextToColumns
            ' Wrapping through ObjectType.Result gives the return value the object type id, which
            ' matches ResultTypeIds, so later links in the chain see a generic object rather than
            ' a range.
            accessor.result = ObjectType.Result(xresult)
            ' Setting resolved only after the call and the wrap means that an exception from
            ' parsing or from TextToColumns leaves the accessor unresolved.
            accessor.resolved = True
         ElseIf accessor.Has1Params Then
            obj = accessor.prev.result.Obj
            ' Arguments are strictly positional and follow the declaration order in
            ' InitializeMetadata. For example, with three arguments, param1 goes as Destination,
            ' param2 as DataType and param3 as TextQualifier. A later parameter cannot be supplied
            ' without also supplying every earlier one.
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim xresult = obj.TextToColumns(param1)
            accessor.result = ObjectType.Result(xresult)
            accessor.resolved = True
         ElseIf accessor.Has2Params Then
            obj = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim xresult = obj.TextToColumns(param1, param2)
            accessor.result = ObjectType.Result(xresult)
            accessor.resolved = True
         ElseIf accessor.Has3Params Then
            ' Each deeper branch repeats the same three steps with one more argument: fetch the
            ' range object, parse every argument through ScriptUtils.ParseAccessorParam, then call
            ' and wrap. A change to how arguments are parsed or how results are wrapped has to be
            ' made in every branch.
            obj = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim xresult = obj.TextToColumns(param1, param2, param3)
            accessor.result = ObjectType.Result(xresult)
            accessor.resolved = True
         ElseIf accessor.Has4Params Then
            obj = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim xresult = obj.TextToColumns(param1, param2, param3, param4)
            accessor.result = ObjectType.Result(xresult)
            accessor.resolved = True
         ElseIf accessor.Has5Params Then
            obj = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim xresult = obj.TextToColumns(param1, param2, param3, param4, param5)
            accessor.result = ObjectType.Result(xresult)
            accessor.resolved = True
         ElseIf accessor.Has6Params Then
            obj = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim xresult = obj.TextToColumns(param1, param2, param3, param4, param5, param6)
            accessor.result = ObjectType.Result(xresult)
            accessor.resolved = True
         ElseIf accessor.Has7Params Then
            obj = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim xresult = obj.TextToColumns(param1, param2, param3, param4, param5, param6, param7)
            accessor.result = ObjectType.Result(xresult)
            accessor.resolved = True
         ElseIf accessor.Has8Params Then
            obj = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
            Dim xresult = obj.TextToColumns(param1, param2, param3, param4, param5, param6, param7, param8)
            accessor.result = ObjectType.Result(xresult)
            accessor.resolved = True
         ElseIf accessor.Has9Params Then
            obj = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
            Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
            Dim xresult = obj.TextToColumns(param1, param2, param3, param4, param5, param6, param7, param8, param9)
            accessor.result = ObjectType.Result(xresult)
            accessor.resolved = True
         ElseIf accessor.Has10Params Then
            obj = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
            Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
            Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
            Dim xresult = obj.TextToColumns(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10)
            accessor.result = ObjectType.Result(xresult)
            accessor.resolved = True
         ElseIf accessor.Has11Params Then
            obj = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
            Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
            Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
            Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
            Dim xresult = obj.TextToColumns(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11)
            accessor.result = ObjectType.Result(xresult)
            accessor.resolved = True
         ElseIf accessor.Has12Params Then
            obj = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
            Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
            Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
            Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
            Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
            Dim xresult = obj.TextToColumns(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12)
            accessor.result = ObjectType.Result(xresult)
            accessor.resolved = True
         ElseIf accessor.Has13Params Then
            obj = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
            Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
            Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
            Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
            Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
            Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
            ' At thirteen arguments the last one passed is DecimalSeparator; the fourteen-argument
            ' branch adds ThousandsSeparator and TrailingMinusNumbers.
            Dim xresult = obj.TextToColumns(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13)
            accessor.result = ObjectType.Result(xresult)
            accessor.resolved = True
         ElseIf accessor.Has14Params Then
            ' Fourteen is the largest count handled here, and it matches the fourteen parameters
            ' declared in InitializeMetadata.
            obj = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
            Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
            Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
            Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
            Dim param12 = ScriptUtils.ParseAccessorParam(accessor.param12)
            Dim param13 = ScriptUtils.ParseAccessorParam(accessor.param13)
            Dim param14 = ScriptUtils.ParseAccessorParam(accessor.param14)
            Dim xresult = obj.TextToColumns(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14)
            accessor.result = ObjectType.Result(xresult)
            accessor.resolved = True
         End If
         ' The return value is always the accessor's current result, so callers can read it either
         ' from the return value or from the accessor.
         Return accessor.result
      End Function
   End Class
#End Region

   ''' <summary>
   ''' Builds the metadata for the one action this resolver offers and appends it to _actions. The
   ''' order of the Add calls defines each parameter's position, and it must stay aligned with the
   ''' param1 to param14 order that Execute forwards.
   ''' </summary>
   Protected Overrides Sub InitializeMetadata()
      '// actions
      Dim oaction As ElementResolverAction = Nothing
      Dim prm As ElementResolverParameter = Nothing

      '********************************************************************
      'Range.TextToColumns(Destination, DataType, TextQualifier, ConsecutiveDelimiter, Tab, Semicolon, Comma, Space, Other, OtherChar, FieldInfo, DecimalSeparator, ThousandsSeparator, TrailingMinusNumbers)
      oaction = New action_range_texttocolumns(Nothing)

      ' Destination comes first. It is typed as a generic object, so the metadata puts no
      ' restriction on what the script supplies here.
      prm = New ElementResolverParameter("Destination", ObjectType.Id, False)
      oaction.Add(prm)
      ' DataType and TextQualifier are the only two parameters given enumeration-specific type
      ' ids; all the others use the generic object type id.
      prm = New ElementResolverParameter("DataType", ExcelXlTextParsingTypeType.Id, False)
      oaction.Add(prm)
      prm = New ElementResolverParameter("TextQualifier", ExcelXlTextQualifierType.Id, False)
      oaction.Add(prm)
      ' All fourteen parameters are built with the same third constructor argument, False.
      prm = New ElementResolverParameter("ConsecutiveDelimiter", ObjectType.Id, False)
      oaction.Add(prm)
      prm = New ElementResolverParameter("Tab", ObjectType.Id, False)
      oaction.Add(prm)
      prm = New ElementResolverParameter("Semicolon", ObjectType.Id, False)
      oaction.Add(prm)
      prm = New ElementResolverParameter("Comma", ObjectType.Id, False)
      oaction.Add(prm)
      prm = New ElementResolverParameter("Space", ObjectType.Id, False)
      oaction.Add(prm)
      prm = New ElementResolverParameter("Other", ObjectType.Id, False)
      oaction.Add(prm)
      prm = New ElementResolverParameter("OtherChar", ObjectType.Id, False)
      oaction.Add(prm)
      ' FieldInfo, like the rest after TextQualifier, is declared as a plain object; any structure
      ' it needs is left to ParseAccessorParam and to the call itself.
      prm = New ElementResolverParameter("FieldInfo", ObjectType.Id, False)
      oaction.Add(prm)
      prm = New ElementResolverParameter("DecimalSeparator", ObjectType.Id, False)
      oaction.Add(prm)
      prm = New ElementResolverParameter("ThousandsSeparator", ObjectType.Id, False)
      oaction.Add(prm)
      prm = New ElementResolverParameter("TrailingMinusNumbers", ObjectType.Id, False)
      oaction.Add(prm)
      ' Only this one action is added, so it is the only entry this resolver contributes to
      ' _actions.
      _actions.Add(oaction)

   End Sub

   ''' <summary>
   ''' The display name matches the Excel method that Execute ends up calling.
   ''' </summary>
   Public Overrides ReadOnly Property Name As String
      Get
         Return "TextToColumns"
      End Get
   End Property

   ''' <summary>
   ''' Reports the same range type id that CanHandle compares against the previous result, so the
   ''' metadata and the runtime check agree on what this element applies to.
   ''' </summary>
   Public Overrides ReadOnly Property SubjectTypeIds As String
      Get
         Return ExcelRangeType.Id
      End Get
   End Property

   ''' <summary>
   ''' Reports the generic object type id, which is the same id that Execute's ObjectType.Result
   ''' wrapping attaches to its output.
   ''' </summary>
   Public Overrides ReadOnly Property ResultTypeIds As String
      Get
         Return ObjectType.Id
      End Get
   End Property

   ''' <summary>
   ''' Shared, so code can refer to this resolver's id without an instance; TypeId below returns the
   ''' same string for instance-level lookups.
   ''' </summary>
   Public Shared ReadOnly Property Id As String
      Get
         Return "excel.texttocolumns"
      End Get
   End Property

   ''' <summary>
   ''' Routes through the shared Id, so the instance and shared views cannot drift apart.
   ''' </summary>
   Public Overrides ReadOnly Property TypeId As String
      Get
         Return Id
      End Get
   End Property

   ''' <summary>
   ''' Returns a key string, "texttocolumns", that is used as the image lookup key for this element.
   ''' </summary>
   Public Overrides ReadOnly Property ImageKeys As String
      Get
         Return "texttocolumns"
      End Get
   End Property

End Class
