' Registers a resolver for the Border element of the Excel scripting layer and makes it
' discoverable through MEF composition. InitializeMetadata fills the inherited _actions list with
' twelve nested actions, one for each parent object type. Each action's CanHandle compares the
' previous accessor result's type id with one type. Its Execute late-binds to Border on the
' wrapped COM object and stores a typed result back on the accessor. SubjectTypeIds and
' ResultTypeIds publish, as comma-joined ids, the parent types this resolver accepts and the
' result types it can produce. Only the callout format action supports assignment, and its read
' path returns a tri-state value rather than a border.
Imports cyrevan.script
Imports cyrevan.script.common
Imports cyrevan.script.data
Imports cyrevan.script.excel
Imports cyrevan.script.office

Imports System.Runtime.InteropServices

Imports System.ComponentModel.Composition

''' <summary>
''' The Export attribute lets MEF composition find this class through the IElementResolver contract,
''' so nothing else has to construct it by name.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class BorderResolver
   Inherits AbstractExcelResolver

   ''' <summary>
   ''' Adds one action per supported parent type, each with ResolverActionAttributes.None. Each
   ''' action's CanHandle accepts a different single type id, so at most one of them matches any
   ''' given parent, whatever order they are added in.
   ''' </summary>
   Protected Overrides Sub InitializeMetadata()
      ' The base constructor gets the element name, the attributes, the parent type id and the
      ' result type id. The third argument is the same type id that CanHandle tests, and the
      ' fourth is the type that Execute wraps its result in.
      Dim axis As action_axis_border = New action_axis_border( ResolverActionAttributes.None )
      _actions.Add( axis )

      ' This is the one action registered with OfficeMsoTriStateType as its result type, which is
      ' why ResultTypeIds lists two ids.
      Dim calloutformat As action_calloutformat_border = New action_calloutformat_border( ResolverActionAttributes.None )
      _actions.Add( calloutformat )

      Dim datatable As action_datatable_border = New action_datatable_border( ResolverActionAttributes.None )
      _actions.Add( datatable )

      Dim droplines As action_droplines_border = New action_droplines_border( ResolverActionAttributes.None )
      _actions.Add( droplines )

      Dim errorbars As action_errorbars_border = New action_errorbars_border( ResolverActionAttributes.None )
      _actions.Add( errorbars )

      Dim gridlines As action_gridlines_border = New action_gridlines_border( ResolverActionAttributes.None )
      _actions.Add( gridlines )

      Dim hilolines As action_hilolines_border = New action_hilolines_border( ResolverActionAttributes.None )
      _actions.Add( hilolines )

      Dim leaderlines As action_leaderlines_border = New action_leaderlines_border( ResolverActionAttributes.None )
      _actions.Add( leaderlines )

      ' Both the single OLE object and the OLEObjects collection get their own action, because
      ' they have separate type ids.
      Dim oleobject As action_oleobject_border = New action_oleobject_border( ResolverActionAttributes.None )
      _actions.Add( oleobject )

      Dim oleobjects As action_oleobjects_border = New action_oleobjects_border( ResolverActionAttributes.None )
      _actions.Add( oleobjects )

      Dim serieslines As action_serieslines_border = New action_serieslines_border( ResolverActionAttributes.None )
      _actions.Add( serieslines )

      Dim trendline As action_trendline_border = New action_trendline_border( ResolverActionAttributes.None )
      _actions.Add( trendline )

   End Sub

   ''' <summary>
   ''' Element name reported to the scripting layer; the nested actions register under their own
   ''' lower-case names such as "axis".
   ''' </summary>
   Public Overrides ReadOnly Property Name As String
      Get
         Return "Border"
      End Get
   End Property

   ''' <summary>
   ''' Holds the twelve parent ids, joined with commas and no spaces, one for each action added in
   ''' InitializeMetadata. When you add a parent type, add its action there and append its id here,
   ''' so the two lists stay in step.
   ''' </summary>
   Public Overrides ReadOnly Property SubjectTypeIds As String
      Get
         Return ExcelAxisType.Id + "," + _
               ExcelCalloutFormatType.Id + "," + _
               ExcelDataTableType.Id + "," + _
               ExcelDropLinesType.Id + "," + _
               ExcelErrorBarsType.Id + "," + _
               ExcelGridlinesType.Id + "," + _
               ExcelHiLoLinesType.Id + "," + _
               ExcelLeaderLinesType.Id + "," + _
               ExcelOLEObjectType.Id + "," + _
               ExcelOLEObjectsType.Id + "," + _
               ExcelSeriesLinesType.Id + "," + _
               ExcelTrendlineType.Id
      End Get
   End Property


   ''' <summary>
   ''' Holds two ids because eleven actions yield ExcelBorderType and the callout format action
   ''' yields OfficeMsoTriStateType.
   ''' </summary>
   Public Overrides ReadOnly Property ResultTypeIds As String
      Get
         Return ExcelBorderType.Id + "," + OfficeMsoTriStateType.Id
      End Get
   End Property

   ''' <summary>
   ''' Shared so that other code can refer to this resolver's id without an instance; TypeId returns
   ''' the same string.
   ''' </summary>
   Public Shared ReadOnly Property Id As String
      Get
         Return "excel.border"
      End Get
   End Property

   ''' <summary>
   ''' Instance-level view of the shared Id, so both paths always report "excel.border".
   ''' </summary>
   Public Overrides ReadOnly Property TypeId As String
      Get
         Return Id
      End Get
   End Property

   ''' <summary>
   ''' Single key, "border", used by every action of this resolver alike.
   ''' </summary>
   Public Overrides ReadOnly Property ImageKeys As String
      Get
         Return "border"
      End Get
   End Property

   '*************************************************************************************

   ' axis      Represents an axis in a 2-D or 3-D chart. Read/write. 
   Public Class action_axis_border
      Inherits ElementResolverAction

      Public Sub New( attributes As ResolverActionAttributes )
         MyBase.New( "axis", attributes, ExcelAxisType.Id, ExcelBorderType.Id )

      End Sub

      ''' <summary>
      ''' Reads accessor.prev.result.TypeId with no null check, so the caller must already have
      ''' resolved a previous element. It returns True only for an exact match on the axis type id.
      ''' </summary>
      Public Overrides Function CanHandle( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Boolean
         Dim prevtype As String = accessor.prev.result.TypeId
         If prevtype = ExcelAxisType.Id Then Return True
         Return False
      End Function

      ''' <summary>
      ''' Ignores accessor.isSettingValue, so this action only reads. It takes the COM object from
      ''' the previous result, fetches Border, wraps it as an ExcelBorderType result and marks the
      ''' accessor resolved.
      ''' </summary>
      Public Overrides Function Execute( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Object
         Dim obj As Object = accessor.prev.result.Obj
         ' obj is typed Object, so Border is looked up at run time through VB late binding. A
         ' member the object lacks surfaces as a run-time exception, not as a compile error.
         Dim ole As Object = obj.Border()

         accessor.result = ExcelBorderType.Result( ole )
         ' Setting resolved tells the caller that this step produced accessor.result; the same
         ' value is also returned.
         accessor.resolved = True
         Return accessor.result
      End Function


   End Class

   ' calloutformat      Represents an object that formats callouts and text labels in a callout for a point, a data series in a chart, or the whole chart. Read/write. 
   Public Class action_calloutformat_border
      Inherits ElementResolverAction

      Public Sub New( attributes As ResolverActionAttributes )
         MyBase.New( "calloutformat", attributes, ExcelCalloutFormatType.Id, OfficeMsoTriStateType.Id )

      End Sub

      ''' <summary>
      ''' Matches only when the previous result is a callout format. Every other parent type is left
      ''' to the sibling actions.
      ''' </summary>
      Public Overrides Function CanHandle( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Boolean
         Dim prevtype As String = accessor.prev.result.TypeId
         If prevtype = ExcelCalloutFormatType.Id Then Return True
         Return False
      End Function

      ''' <summary>
      ''' This is the only Execute here with two branches: it writes when the accessor carries a
      ''' value to assign, and reads otherwise.
      ''' </summary>
      Public Overrides Function Execute( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Object
         If accessor.isSettingValue Then
            ' The assigned value is forced to a string with CStr and then passed through
            ' ScriptUtils.UndoubleQuotes before it reaches COM, so non-string script values are
            ' converted first.
            Dim wstr As String = ScriptUtils.UndoubleQuotes( CStr( accessor.value.AnyVal ) )

            Dim obj As Object = accessor.prev.result.Obj
            ' Late-bound property assignment; the COM side does any conversion of the string to
            ' the property's own type.
            obj.Border = wstr

            ' After an assignment, the result stays the parent callout format rather than a border
            ' or tri-state. For example, setting Border on a callout format hands back that same
            ' callout format result, while reading Border yields an OfficeMsoTriStateType result.
            accessor.result = accessor.prev.result
            accessor.resolved = True
         Else
            Dim obj As Object = accessor.prev.result.Obj
            Dim ole As Object = obj.Border()

            ' The read value is wrapped as a tri-state, matching the result type id given to this
            ' action's constructor.
            accessor.result = OfficeMsoTriStateType.Result( ole )
            accessor.resolved = True

         End If
         Return accessor.result
      End Function


   End Class

   ' datatable      Represents a data table attached to a chart.Read/write. 
   Public Class action_datatable_border
      Inherits ElementResolverAction

      Public Sub New( attributes As ResolverActionAttributes )
         MyBase.New( "datatable", attributes, ExcelDataTableType.Id, ExcelBorderType.Id )

      End Sub

      ''' <summary>
      ''' Same exact-match test as the axis action, keyed on the data table type id.
      ''' </summary>
      Public Overrides Function CanHandle( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Boolean
         Dim prevtype As String = accessor.prev.result.TypeId
         If prevtype = ExcelDataTableType.Id Then Return True
         Return False
      End Function

      ''' <summary>
      ''' Read-only, like the axis action: it fetches Border from the data table object and wraps it
      ''' as a border result.
      ''' </summary>
      Public Overrides Function Execute( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Object
         Dim obj As Object = accessor.prev.result.Obj
         Dim ole As Object = obj.Border()

         accessor.result = ExcelBorderType.Result( ole )
         accessor.resolved = True
         Return accessor.result
      End Function


   End Class

   ' droplines      Represents drop lines on a line chart. Read/write. 
   Public Class action_droplines_border
      Inherits ElementResolverAction

      Public Sub New( attributes As ResolverActionAttributes )
         MyBase.New( "droplines", attributes, ExcelDropLinesType.Id, ExcelBorderType.Id )

      End Sub

      ''' <summary>
      ''' Accepts only a drop-lines parent.
      ''' </summary>
      Public Overrides Function CanHandle( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Boolean
         Dim prevtype As String = accessor.prev.result.TypeId
         If prevtype = ExcelDropLinesType.Id Then Return True
         Return False
      End Function

      ''' <summary>
      ''' Produces a border result from the drop-lines object; any assigned value is not applied
      ''' here.
      ''' </summary>
      Public Overrides Function Execute( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Object
         Dim obj As Object = accessor.prev.result.Obj
         Dim ole As Object = obj.Border()

         accessor.result = ExcelBorderType.Result( ole )
         accessor.resolved = True
         Return accessor.result
      End Function


   End Class

   ' errorbars      Represents the error range bars on a chart. Read/write. 
   Public Class action_errorbars_border
      Inherits ElementResolverAction

      Public Sub New( attributes As ResolverActionAttributes )
         MyBase.New( "errorbars", attributes, ExcelErrorBarsType.Id, ExcelBorderType.Id )

      End Sub

      ''' <summary>
      ''' Accepts only an error-bars parent.
      ''' </summary>
      Public Overrides Function CanHandle( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Boolean
         Dim prevtype As String = accessor.prev.result.TypeId
         If prevtype = ExcelErrorBarsType.Id Then Return True
         Return False
      End Function

      ''' <summary>
      ''' Reads Border from the error-bars COM object and marks the accessor resolved.
      ''' </summary>
      Public Overrides Function Execute( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Object
         Dim obj As Object = accessor.prev.result.Obj
         Dim ole As Object = obj.Border()

         accessor.result = ExcelBorderType.Result( ole )
         accessor.resolved = True
         Return accessor.result
      End Function


   End Class

   ' gridlines      Represents the Gridlines object. Read/write. 
   Public Class action_gridlines_border
      Inherits ElementResolverAction

      Public Sub New( attributes As ResolverActionAttributes )
         MyBase.New( "gridlines", attributes, ExcelGridlinesType.Id, ExcelBorderType.Id )

      End Sub

      ''' <summary>
      ''' Accepts only a gridlines parent.
      ''' </summary>
      Public Overrides Function CanHandle( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Boolean
         Dim prevtype As String = accessor.prev.result.TypeId
         If prevtype = ExcelGridlinesType.Id Then Return True
         Return False
      End Function

      ''' <summary>
      ''' Reads Border from the gridlines COM object and wraps it as a border result.
      ''' </summary>
      Public Overrides Function Execute( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Object
         Dim obj As Object = accessor.prev.result.Obj
         Dim ole As Object = obj.Border()

         accessor.result = ExcelBorderType.Result( ole )
         accessor.resolved = True
         Return accessor.result
      End Function


   End Class

   ' hilolines      Represents the hilo lines on a line chart. Read/write. 
   Public Class action_hilolines_border
      Inherits ElementResolverAction

      Public Sub New( attributes As ResolverActionAttributes )
         MyBase.New( "hilolines", attributes, ExcelHiLoLinesType.Id, ExcelBorderType.Id )

      End Sub

      ''' <summary>
      ''' Accepts only a hi-lo lines parent.
      ''' </summary>
      Public Overrides Function CanHandle( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Boolean
         Dim prevtype As String = accessor.prev.result.TypeId
         If prevtype = ExcelHiLoLinesType.Id Then Return True
         Return False
      End Function

      ''' <summary>
      ''' Reads Border from the hi-lo lines COM object in the same way as the other read-only
      ''' actions.
      ''' </summary>
      Public Overrides Function Execute( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Object
         Dim obj As Object = accessor.prev.result.Obj
         Dim ole As Object = obj.Border()

         accessor.result = ExcelBorderType.Result( ole )
         accessor.resolved = True
         Return accessor.result
      End Function


   End Class

   ' leaderlines      Represents leader lines for the selected data labels in a chart. Read/write. 
   Public Class action_leaderlines_border
      Inherits ElementResolverAction

      Public Sub New( attributes As ResolverActionAttributes )
         MyBase.New( "leaderlines", attributes, ExcelLeaderLinesType.Id, ExcelBorderType.Id )

      End Sub

      ''' <summary>
      ''' Accepts only a leader-lines parent.
      ''' </summary>
      Public Overrides Function CanHandle( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Boolean
         Dim prevtype As String = accessor.prev.result.TypeId
         If prevtype = ExcelLeaderLinesType.Id Then Return True
         Return False
      End Function

      ''' <summary>
      ''' Reads Border from the leader-lines COM object and stores it as the accessor's result.
      ''' </summary>
      Public Overrides Function Execute( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Object
         Dim obj As Object = accessor.prev.result.Obj
         Dim ole As Object = obj.Border()

         accessor.result = ExcelBorderType.Result( ole )
         accessor.resolved = True
         Return accessor.result
      End Function


   End Class

   ' oleobject      An object that represents an OLE object.
   Public Class action_oleobject_border
      Inherits ElementResolverAction

      Public Sub New( attributes As ResolverActionAttributes )
         MyBase.New( "oleobject", attributes, ExcelOLEObjectType.Id, ExcelBorderType.Id )

      End Sub

      ''' <summary>
      ''' Accepts only a single OLE object; the collection type is matched by the next action.
      ''' </summary>
      Public Overrides Function CanHandle( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Boolean
         Dim prevtype As String = accessor.prev.result.TypeId
         If prevtype = ExcelOLEObjectType.Id Then Return True
         Return False
      End Function

      ''' <summary>
      ''' Reads Border from the single OLE object through late binding.
      ''' </summary>
      Public Overrides Function Execute( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Object
         Dim obj As Object = accessor.prev.result.Obj
         Dim ole As Object = obj.Border()

         accessor.result = ExcelBorderType.Result( ole )
         accessor.resolved = True
         Return accessor.result
      End Function


   End Class

   ' oleobjects      OLEObjects represents the collection of OLE Objects on a sheet 
   Public Class action_oleobjects_border
      Inherits ElementResolverAction

      Public Sub New( attributes As ResolverActionAttributes )
         MyBase.New( "oleobjects", attributes, ExcelOLEObjectsType.Id, ExcelBorderType.Id )

      End Sub

      ''' <summary>
      ''' Accepts only the OLEObjects collection type id, which is distinct from the single-object
      ''' id.
      ''' </summary>
      Public Overrides Function CanHandle( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Boolean
         Dim prevtype As String = accessor.prev.result.TypeId
         If prevtype = ExcelOLEObjectsType.Id Then Return True
         Return False
      End Function

      ''' <summary>
      ''' Calls Border on the collection object itself, not on any one member, and wraps what comes
      ''' back as a border result.
      ''' </summary>
      Public Overrides Function Execute( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Object
         Dim obj As Object = accessor.prev.result.Obj
         Dim ole As Object = obj.Border()

         accessor.result = ExcelBorderType.Result( ole )
         accessor.resolved = True
         Return accessor.result
      End Function


   End Class

   ' serieslines      Represents the series lines on a stacked bar or stacked column chart. Read/write. 
   Public Class action_serieslines_border
      Inherits ElementResolverAction

      Public Sub New( attributes As ResolverActionAttributes )
         MyBase.New( "serieslines", attributes, ExcelSeriesLinesType.Id, ExcelBorderType.Id )

      End Sub

      ''' <summary>
      ''' Accepts only a series-lines parent.
      ''' </summary>
      Public Overrides Function CanHandle( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Boolean
         Dim prevtype As String = accessor.prev.result.TypeId
         If prevtype = ExcelSeriesLinesType.Id Then Return True
         Return False
      End Function

      ''' <summary>
      ''' Reads Border from the series-lines COM object and marks the accessor resolved.
      ''' </summary>
      Public Overrides Function Execute( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Object
         Dim obj As Object = accessor.prev.result.Obj
         Dim ole As Object = obj.Border()

         accessor.result = ExcelBorderType.Result( ole )
         accessor.resolved = True
         Return accessor.result
      End Function


   End Class

   ' trendline      Represents a trendline in a chart. Read/write. 
   Public Class action_trendline_border
      Inherits ElementResolverAction

      Public Sub New( attributes As ResolverActionAttributes )
         MyBase.New( "trendline", attributes, ExcelTrendlineType.Id, ExcelBorderType.Id )

      End Sub

      ''' <summary>
      ''' Accepts only a trendline parent; this is the last of the twelve parent types listed in
      ''' SubjectTypeIds.
      ''' </summary>
      Public Overrides Function CanHandle( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Boolean
         Dim prevtype As String = accessor.prev.result.TypeId
         If prevtype = ExcelTrendlineType.Id Then Return True
         Return False
      End Function

      ''' <summary>
      ''' Reads Border from the trendline COM object, wraps it as a border result and returns the
      ''' value stored on the accessor.
      ''' </summary>
      Public Overrides Function Execute( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor ) As Object
         Dim obj As Object = accessor.prev.result.Obj
         Dim ole As Object = obj.Border()

         accessor.result = ExcelBorderType.Result( ole )
         accessor.resolved = True
         Return accessor.result
      End Function


   End Class


End Class
