Imports System.IO
Imports System.Text
Imports System.Threading
Imports System.Xml
Imports Microsoft.VisualBasic.CompilerServices

''' <summary>
''' The one-line calls of the framework and of the Visual Basic run-time that MainForm2 makes.
''' Several names stand for the same call; the later ones hand on to the first.
''' </summary>
Module FormHelpers

#Region "Values and text"

    Function AddValues(left As Object, right As Object) As Object
        Return Operators.AddObject(left, right)
    End Function

    Function SubtractValues(left As Object, right As Object) As Object
        Return Operators.SubtractObject(left, right)
    End Function

    Function MultiplyValues(left As Object, right As Object) As Object
        Return Operators.MultiplyObject(left, right)
    End Function

    Function DivideValues(left As Object, right As Object) As Object
        Return Operators.DivideObject(left, right)
    End Function

    Function AndValues(left As Object, right As Object) As Object
        Return Operators.AndObject(left, right)
    End Function

    Function OrValues(left As Object, right As Object) As Object
        Return Operators.OrObject(left, right)
    End Function

    Function ConcatValues(left As Object, right As Object) As Object
        Return Operators.ConcatenateObject(left, right)
    End Function

    Function AppendText(left As Object, right As Object) As Object
        Return ConcatValues(left, right)
    End Function

    Function JoinText(left As Object, right As Object) As Object
        Return ConcatValues(left, right)
    End Function

    Function CompareStrings(left As String, right As String, textCompare As Boolean) As Integer
        Return Operators.CompareString(left, right, textCompare)
    End Function

    Function CompareValuesNotEqual(left As Object, right As Object, textCompare As Boolean) As Object
        Return Operators.CompareObjectNotEqual(left, right, textCompare)
    End Function

    Function IsNotEqualCondition(left As Object, right As Object, textCompare As Boolean) As Boolean
        Return Operators.ConditionalCompareObjectNotEqual(left, right, textCompare)
    End Function

    Function TextMatches(left As Object, right As Object, textCompare As Boolean) As Boolean
        Return Operators.ConditionalCompareObjectEqual(left, right, textCompare)
    End Function

    ''' <summary>Visual Basic's Like, with binary compare.</summary>
    Function TextMatches(text As String, pattern As String) As Boolean
        Return LikeOperator.LikeString(text, pattern, CompareMethod.Binary)
    End Function

    Function MatchText(text As String, pattern As String) As Boolean
        Return TextMatches(text, pattern)
    End Function

    Function IsMatch(text As String, pattern As String) As Boolean
        Return TextMatches(text, pattern)
    End Function

    Function CopyObjectValue(value As Object) As Object
        Return System.Runtime.CompilerServices.RuntimeHelpers.GetObjectValue(value)
    End Function

    Function ConvertToBoolean(value As Object) As Boolean
        Return Conversions.ToBoolean(value)
    End Function

    Function ConvertToDouble(value As Object) As Double
        Return Conversions.ToDouble(value)
    End Function

    Function ConvertToInteger(value As Object) As Integer
        Return Conversions.ToInteger(value)
    End Function

    Function ConvertToText(value As Object) As String
        Return Conversions.ToString(value)
    End Function

    Function ToText(value As Object) As String
        Return ConvertToText(value)
    End Function

    Function ToPlainText(value As Object) As String
        Return ConvertToText(value)
    End Function

    Function ParseBoolean(text As String) As Boolean
        Return CBool(text)
    End Function

    Function ParseDouble(text As String) As Double
        Return CDbl(text)
    End Function

    Function ParseInteger(text As String) As Integer
        Return CInt(text)
    End Function

    Function BoolToText(value As Boolean) As String
        Return CStr(value)
    End Function

    Function IntToText(value As Integer) As String
        Return CStr(value)
    End Function

    Function NumberToText(value As Double) As String
        Return CStr(value)
    End Function

    Function RoundValue(value As Double) As Double
        Return Math.Round(value)
    End Function

    Function RoundTo(value As Double, digits As Integer) As Double
        Return Math.Round(value, digits)
    End Function

    Function ConcatStrings(first As String, second As String) As String
        Return String.Concat(first, second)
    End Function

    Function ConcatText(first As String, second As String, third As String) As String
        Return String.Concat(first, second, third)
    End Function

    Function ConcatThree(first As String, second As String, third As String) As String
        Return ConcatText(first, second, third)
    End Function

    Function JoinThree(first As String, second As String, third As String) As String
        Return ConcatText(first, second, third)
    End Function

    Function JoinText(first As String, second As String, third As String) As String
        Return ConcatText(first, second, third)
    End Function

    Function jg(first As String, second As String, third As String) As String
        Return ConcatText(first, second, third)
    End Function

    Function ConcatFour(first As String, second As String, third As String, fourth As String) As String
        Return String.Concat(first, second, third, fourth)
    End Function

    Function ConcatLines(parts As String()) As String
        Return String.Concat(parts)
    End Function

    Function TextLength(text As String) As Integer
        Return Len(text)
    End Function

    Function GetLength(text As String) As Integer
        Return TextLength(text)
    End Function

    Function aiv(text As String) As Integer
        Return TextLength(text)
    End Function

    Function AsText(text As String) As String
        Return Trim(text)
    End Function

    Function ToTextValue(text As String) As String
        Return AsText(text)
    End Function

    Function TrimValue(text As String) As String
        Return AsText(text)
    End Function

    ''' <summary>Mid with a 0-based start: a shorter text gives what it holds.</summary>
    Function SubstringOf(text As String, start As Integer, length As Integer) As String
        Return Mid(text, start + 1, length)
    End Function

    Function TakeSubstring(text As String, start As Integer, length As Integer) As String
        Return SubstringOf(text, start, length)
    End Function

    Function SubText(text As String, start As Integer, length As Integer) As String
        Return SubstringOf(text, start, length)
    End Function

    Function MidText(text As String, start As Integer, length As Integer) As String
        Return SubstringOf(text, start, length)
    End Function

    Function jf(text As String, start As Integer, length As Integer) As String
        Return SubstringOf(text, start, length)
    End Function

    Function SubstringFrom(text As String, start As Integer) As String
        Return text.Substring(start)
    End Function

    Function TruncateAt(text As String, length As Integer) As String
        Return text.Substring(0, length)
    End Function

    Function IndexOfText(text As String, value As String) As Integer
        Return text.IndexOf(value)
    End Function

    Function ReplaceText(text As String, oldValue As String, newValue As String) As String
        Return text.Replace(oldValue, newValue)
    End Function

    Function SplitText(text As String, delimiter As String, limit As Integer, compare As CompareMethod) As String()
        Return Split(text, delimiter, limit, compare)
    End Function

    Function SplitByChars(text As String, separators As Char()) As String()
        Return text.Split(separators)
    End Function

    Function BuildSpaces(count As Integer) As String
        Return Space(count)
    End Function

    Function DateDifference(interval As String, date1 As Object, date2 As Object, dayOfWeek As FirstDayOfWeek, weekOfYear As FirstWeekOfYear) As Long
        Return DateDiff(interval, date1, date2, dayOfWeek, weekOfYear)
    End Function

    Function GetExceptionMessage(ex As Exception) As String
        Return ex.Message
    End Function

    Function ReadErrorMessage(ex As Exception) As String
        Return GetExceptionMessage(ex)
    End Function

    Function GetErrObject() As ErrObject
        Return Err()
    End Function

    Function GetLastDllError(errObject As ErrObject) As Integer
        Return errObject.LastDllError
    End Function

#End Region

#Region "Late binding"

    Function LateGetMember(instance As Object, type As Type, memberName As String, arguments As Object(), argumentNames As String(), typeArguments As Type(), copyBack As Boolean()) As Object
        Return NewLateBinding.LateGet(instance, type, memberName, arguments, argumentNames, typeArguments, copyBack)
    End Function

    Function LateCallMember(instance As Object, type As Type, memberName As String, arguments As Object(), argumentNames As String(), typeArguments As Type(), copyBack As Boolean(), ignoreReturn As Boolean) As Object
        Return NewLateBinding.LateCall(instance, type, memberName, arguments, argumentNames, typeArguments, copyBack, ignoreReturn)
    End Function

    Sub LateSetMember(instance As Object, type As Type, memberName As String, arguments As Object(), argumentNames As String(), typeArguments As Type())
        NewLateBinding.LateSet(instance, type, memberName, arguments, argumentNames, typeArguments)
    End Sub

    Function LateGetIndex(instance As Object, arguments As Object(), argumentNames As String()) As Object
        Return NewLateBinding.LateIndexGet(instance, arguments, argumentNames)
    End Function

    Function LateIndexGet(instance As Object, arguments As Object(), argumentNames As String()) As Object
        Return LateGetIndex(instance, arguments, argumentNames)
    End Function

    Function CreateComObject(progId As String, serverName As String) As Object
        Return CreateObject(progId, serverName)
    End Function

#End Region

#Region "Program, files and threads"

    Function GetStartupPath() As String
        Return Application.StartupPath
    End Function

    ''' <summary>
    ''' The default text of a new settings file: a hidden resource of the program, which this
    ''' build does not hold, so it is empty.
    ''' </summary>
    Function GetDataFolder() As Object
        Return String.Empty
    End Function

    Function FileExists(path As String) As Boolean
        Return File.Exists(path)
    End Function

    Function OpenFile(path As String, mode As FileMode, access As FileAccess) As Object
        Return File.Open(path, mode, access)
    End Function

    Function GetDefaultEncoding() As Object
        Return Encoding.Default
    End Function

    Sub WriteText(writer As StreamWriter, text As String)
        writer.Write(text)
    End Sub

    Sub CloseWriter(writer As StreamWriter)
        writer.Close()
    End Sub

    Sub CloseStream(stream As Stream)
        stream.Close()
    End Sub

    Sub OpenLink(address As String)
        Process.Start(address)
    End Sub

    Sub ProcessMessages()
        Application.DoEvents()
    End Sub

    Sub ExitApplication(exitCode As Integer)
        Environment.Exit(exitCode)
    End Sub

    Sub StartThread(thread As Thread)
        thread.Start()
    End Sub

    Sub AbortThread(thread As Thread)
        thread.Abort()
    End Sub

    Function IsThreadAlive(thread As Thread) As Boolean
        Return thread.IsAlive
    End Function

    ''' <summary>Runs the callback on the control's thread.</summary>
    Sub InvokeOnControl(control As Control, callback As [Delegate])
        control.Invoke(callback)
    End Sub

    ''' <summary>A timer-style callback gets the control as its sender and empty event data.</summary>
    Sub InvokeOnControl(control As Control, callback As MonitorCallback)
        control.Invoke(callback, control, EventArgs.Empty)
    End Sub

    Sub ajl(container As System.ComponentModel.IContainer)
        container.Dispose()
    End Sub

    Function GetResourceObject(resources As System.ComponentModel.ComponentResourceManager, name As String) As Object
        Return resources.GetObject(name)
    End Function

#End Region

#Region "XML"

    Function GetDocumentElement(document As XmlDocument) As XmlElement
        Return document.DocumentElement
    End Function

    Function GetDocumentRoot(document As XmlDocument) As XmlElement
        Return GetDocumentElement(document)
    End Function

    Function GetChildNodes(node As XmlNode) As XmlNodeList
        Return node.ChildNodes
    End Function

    Function GetChildNode(nodes As XmlNodeList, index As Integer) As XmlNode
        Return nodes.Item(index)
    End Function

    Function GetNodeAt(nodes As XmlNodeList, index As Integer) As XmlNode
        Return GetChildNode(nodes, index)
    End Function

    Function GetNodeCount(nodes As XmlNodeList) As Integer
        Return nodes.Count
    End Function

    Function GetAttributes(node As XmlNode) As XmlAttributeCollection
        Return node.Attributes
    End Function

    Function GetNamedItem(attributes As XmlAttributeCollection, name As String) As XmlNode
        Return attributes.GetNamedItem(name)
    End Function

    Function GetAttribute(attributes As XmlAttributeCollection, name As String) As XmlNode
        Return GetNamedItem(attributes, name)
    End Function

    Function GetNodeValue(node As XmlNode) As String
        Return node.Value
    End Function

    Function GetValue(node As XmlNode) As String
        Return GetNodeValue(node)
    End Function

    Function GetInnerText(node As XmlNode) As String
        Return node.InnerText
    End Function

    Function SelectNode(document As XmlDocument, xpath As String) As XmlNode
        Return document.SelectSingleNode(xpath)
    End Function

    Sub RemoveChildNode(parent As XmlNode, child As XmlNode)
        parent.RemoveChild(child)
    End Sub

#End Region

#Region "Drawing"

    Function GetBlackColor() As Color
        Return Color.Black
    End Function

    Function GetGreenColor() As Color
        Return Color.Green
    End Function

    Function GetRedColor() As Color
        Return Color.Red
    End Function

    Function GetControlTextColor() As Color
        Return SystemColors.ControlText
    End Function

    Function MakeColor(red As Integer, green As Integer, blue As Integer) As Color
        Return Color.FromArgb(red, green, blue)
    End Function

    Function GraphicsFromHandle(handle As IntPtr) As Object
        Return Graphics.FromHwnd(handle)
    End Function

    Function GetDpiX(graphics As Graphics) As Single
        Return graphics.DpiX
    End Function

    Function GetFontSize(font As Font) As Single
        Return font.Size
    End Function

    Function GetSettingsRoot() As Point
        Return Cursor.Position
    End Function

    Function GetScreen(location As Point) As Screen
        Return Screen.FromPoint(location)
    End Function

    Function GetScreenBounds(screen As Screen) As Rectangle
        Return screen.Bounds
    End Function

#End Region

#Region "Controls"

    Function GetControls(control As Control) As Control.ControlCollection
        Return control.Controls
    End Function

    Function GetContainerControls(form As Form) As Control.ControlCollection
        Return GetControls(form)
    End Function

    Sub AddControl(controls As Control.ControlCollection, control As Control)
        controls.Add(control)
    End Sub

    Sub SuspendControlLayout(control As Control)
        control.SuspendLayout()
    End Sub

    Sub SuspendControlLayoutAgain(control As Control)
        SuspendControlLayout(control)
    End Sub

    Sub ResumeControlLayout(control As Control, performLayout As Boolean)
        control.ResumeLayout(performLayout)
    End Sub

    Sub ResumeControlLayoutAgain(control As Control, performLayout As Boolean)
        ResumeControlLayout(control, performLayout)
    End Sub

    Sub PerformControlLayout(control As Control)
        control.PerformLayout()
    End Sub

    Sub SetControlName(control As Control, name As String)
        control.Name = name
    End Sub

    Sub SetControlNameValue(control As Control, name As String)
        SetControlName(control, name)
    End Sub

    Sub SetControlText(control As Control, text As String)
        control.Text = text
    End Sub

    Sub SetLabelText(control As Control, text As String)
        SetControlText(control, text)
    End Sub

    Sub SetLabelContent(control As Control, text As String)
        SetControlText(control, text)
    End Sub

    Sub SetValueText(control As Control, text As String)
        SetControlText(control, text)
    End Sub

    Sub SetButtonText(control As Control, text As String)
        SetControlText(control, text)
    End Sub

    Sub SetGroupBoxText(control As Control, text As String)
        SetControlText(control, text)
    End Sub

    Sub SetTabPageText(control As Control, text As String)
        SetControlText(control, text)
    End Sub

    Sub SetFormText(control As Control, text As String)
        SetControlText(control, text)
    End Sub

    Sub SetFormTitle(control As Control, text As String)
        SetControlText(control, text)
    End Sub

    Sub SetCaption(control As Control, text As String)
        SetControlText(control, text)
    End Sub

    Sub SetComboText(control As Control, text As String)
        SetControlText(control, text)
    End Sub

    Function GetComboBoxText(control As Control) As String
        Return control.Text
    End Function

    Sub SetLocation(control As Control, location As Point)
        control.Location = location
    End Sub

    Sub SetTabPageLocation(control As Control, location As Point)
        SetLocation(control, location)
    End Sub

    Sub SetFormLocation(control As Control, location As Point)
        SetLocation(control, location)
    End Sub

    Function GetLocation(control As Control) As Point
        Return control.Location
    End Function

    Function GetFormLocation(control As Control) As Point
        Return GetLocation(control)
    End Function

    Sub SetSize(control As Control, size As Size)
        control.Size = size
    End Sub

    Sub SetFormSize(control As Control, size As Size)
        SetSize(control, size)
    End Sub

    Function GetFormSize(control As Control) As Size
        Return control.Size
    End Function

    Sub SetFormClientSize(form As Form, size As Size)
        form.ClientSize = size
    End Sub

    Sub SetMinimumSize(control As Control, size As Size)
        control.MinimumSize = size
    End Sub

    Function GetWidth(control As Control) As Integer
        Return control.Width
    End Function

    Function GetContentWidth(control As Control) As Integer
        Return GetWidth(control)
    End Function

    Function GetHeight(control As Control) As Integer
        Return control.Height
    End Function

    Function GetContentHeight(control As Control) As Integer
        Return GetHeight(control)
    End Function

    Sub SetWidth(control As Control, width As Integer)
        control.Width = width
    End Sub

    Sub SetHeight(control As Control, height As Integer)
        control.Height = height
    End Sub

    Sub SetLeft(control As Control, left As Integer)
        control.Left = left
    End Sub

    Sub SetLeftPosition(control As Control, left As Integer)
        SetLeft(control, left)
    End Sub

    Sub SetDock(control As Control, dock As DockStyle)
        control.Dock = dock
    End Sub

    Sub SetTabIndex(control As Control, index As Integer)
        control.TabIndex = index
    End Sub

    Sub SetTabPageTabIndex(control As Control, index As Integer)
        SetTabIndex(control, index)
    End Sub

    Sub SetControlPadding(control As Control, padding As Padding)
        control.Padding = padding
    End Sub

    Sub SetTabPageBackColor(control As Control, color As Color)
        control.BackColor = color
    End Sub

    Sub SetForeColor(control As Control, color As Color)
        control.ForeColor = color
    End Sub

    Function GetFont(control As Control) As Font
        Return control.Font
    End Function

    Sub SetFont(control As Control, font As Font)
        control.Font = font
    End Sub

    Sub SetEnabled(control As Control, enabled As Boolean)
        control.Enabled = enabled
    End Sub

    Sub SetControlEnabled(control As Control, enabled As Boolean)
        SetEnabled(control, enabled)
    End Sub

    Sub SetVisible(control As Control, visible As Boolean)
        control.Visible = visible
    End Sub

    Sub SetListState(control As Control, visible As Boolean)
        SetVisible(control, visible)
    End Sub

    Sub FocusControl(control As Control)
        control.Focus()
    End Sub

    Sub SetLabelAutoSize(label As Label, autoSize As Boolean)
        label.AutoSize = autoSize
    End Sub

    Sub SetButtonBaseAutoSize(button As ButtonBase, autoSize As Boolean)
        button.AutoSize = autoSize
    End Sub

    Sub SetButtonVisualStyle(button As ButtonBase, useVisualStyle As Boolean)
        button.UseVisualStyleBackColor = useVisualStyle
    End Sub

    Sub ClickButton(button As Button)
        button.PerformClick()
    End Sub

    Sub ApplyButtonState(button As Button, enabled As Boolean)
        SetEnabled(button, enabled)
    End Sub

    Function IsCheckBoxChecked(checkBox As CheckBox) As Boolean
        Return checkBox.Checked
    End Function

    Sub SetChecked(checkBox As CheckBox, checked As Boolean)
        checkBox.Checked = checked
    End Sub

    Sub SetEditable(textBox As TextBoxBase, editable As Boolean)
        textBox.ReadOnly = Not editable
    End Sub

    Sub ApplyFieldState(textBox As TextBoxBase, readOnlyField As Boolean)
        textBox.ReadOnly = readOnlyField
    End Sub

    Sub ApplyFieldOption(textBox As TextBoxBase, tabStop As Boolean)
        textBox.TabStop = tabStop
    End Sub

    Sub SetGroupBoxTabStop(groupBox As GroupBox, tabStop As Boolean)
        groupBox.TabStop = tabStop
    End Sub

    Sub SetComboBoxDropDownStyle(comboBox As ComboBox, style As ComboBoxStyle)
        comboBox.DropDownStyle = style
    End Sub

    Sub SetListControlFormatting(listControl As ListControl, formattingEnabled As Boolean)
        listControl.FormattingEnabled = formattingEnabled
    End Sub

    Function GetComboBoxItems(comboBox As ComboBox) As ComboBox.ObjectCollection
        Return comboBox.Items
    End Function

    Sub AddComboBoxItems(items As ComboBox.ObjectCollection, values As Object())
        items.AddRange(values)
    End Sub

    Sub SetTabControlPadding(tabControl As TabControl, padding As Point)
        tabControl.Padding = padding
    End Sub

    Sub SetSelectedIndex(tabControl As TabControl, index As Integer)
        tabControl.SelectedIndex = index
    End Sub

    Sub SetTimerEnabled(timer As System.Windows.Forms.Timer, enabled As Boolean)
        timer.Enabled = enabled
    End Sub

    Sub SetTimerInterval(timer As System.Windows.Forms.Timer, interval As Integer)
        timer.Interval = interval
    End Sub

    Sub StartTimer(timer As System.Windows.Forms.Timer)
        timer.Start()
    End Sub

    Function GetMouseButton(e As MouseEventArgs) As MouseButtons
        Return e.Button
    End Function

    Function GetMouseLocation(e As MouseEventArgs) As Point
        Return e.Location
    End Function

    Function GetMenuItems(menu As ToolStrip) As ToolStripItemCollection
        Return menu.Items
    End Function

    Function AddMenuItem(items As ToolStripItemCollection, text As String, image As Image, onClick As EventHandler) As ToolStripItem
        Return items.Add(text, image, onClick)
    End Function

    Sub SetItemName(item As ToolStripItem, name As String)
        item.Name = name
    End Sub

    Sub ShowContextMenu(menu As ContextMenuStrip, control As Control, location As Point)
        menu.Show(control, location)
    End Sub

#End Region

#Region "Forms"

    Function GetForms() As My.MyProject.MyForms
        Return My.Forms
    End Function

    Sub SetAutoScaleMode(form As ContainerControl, mode As AutoScaleMode)
        form.AutoScaleMode = mode
    End Sub

    Sub SetFormIcon(form As Form, icon As Icon)
        form.Icon = icon
    End Sub

    Sub SetFormStartPosition(form As Form, position As FormStartPosition)
        form.StartPosition = position
    End Sub

    Sub SetTopMost(form As Form, topMost As Boolean)
        form.TopMost = topMost
    End Sub

    Sub PrepareForm(form As Form, topMost As Boolean)
        SetTopMost(form, topMost)
    End Sub

    Sub ShowForm(form As Form)
        form.ShowDialog()
    End Sub

    Function ShowMsgBox(prompt As Object, Optional buttons As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional title As Object = Nothing) As MsgBoxResult
        Return MsgBox(prompt, buttons, title)
    End Function

    Function ShowMessage(prompt As Object, Optional buttons As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional title As Object = Nothing) As MsgBoxResult
        Return ShowMsgBox(prompt, buttons, title)
    End Function

    Function GetQuoteOptions(forms As My.MyProject.MyForms) As QuoteOptions
        Return forms.QuoteOptions
    End Function

    Function GetFirstField(form As QuoteOptions) As TextBox
        Return form.FirstField
    End Function

    Function GetSecondField(form As QuoteOptions) As TextBox
        Return form.SecondField
    End Function

    Function GetQuoteSlot(forms As My.MyProject.MyForms) As QuoteSlot
        Return forms.QuoteSlot
    End Function

    Function GetSlotField(form As QuoteSlot) As TextBox
        Return form.SlotField
    End Function

    Function GetQuoteLabel(forms As My.MyProject.MyForms) As QuoteLabel
        Return forms.QuoteLabel
    End Function

    Function GetQuoteDetail(forms As My.MyProject.MyForms) As QuoteDetail
        Return forms.QuoteDetail
    End Function

    Function GetDetailField(form As QuoteDetail) As TextBox
        Return form.DetailField
    End Function

    Function GetDetailButton(form As QuoteDetail) As Button
        Return form.DetailButton
    End Function

    Function GetEntryForm(forms As My.MyProject.MyForms) As DigitEntryForm
        Return forms.DigitEntryForm
    End Function

    Function GetEntryLabel(form As DigitEntryForm) As Label
        Return form.ResultLabel
    End Function

    Function GetEditForm(forms As My.MyProject.MyForms) As EditForm
        Return forms.EditForm
    End Function

    Function GetEditLabel(form As EditForm) As Label
        Return form.EditLabel
    End Function

    Function GetStatusForm(forms As My.MyProject.MyForms) As StatusForm
        Return forms.StatusForm
    End Function

    Function GetStatusLabel(form As StatusForm) As Label
        Return form.StatusLabel
    End Function

    Function GetDataSourceApi(forms As My.MyProject.MyForms) As MainForm
        Return forms.MainForm
    End Function

    Function GetDataSourceApd(forms As My.MyProject.MyForms) As SettingsForm
        Return forms.SettingsForm
    End Function

    Function GetRecordValue(form As SettingsForm) As TextBox
        Return form.NumericInput
    End Function

    Function GetRecordData(form As SettingsForm) As TextBox
        Return form.ValueTextBox
    End Function

    Function GetPageListForm(forms As My.MyProject.MyForms) As PageListForm
        Return forms.PageListForm
    End Function

#End Region

#Region "List views"

    Sub SetListViewMode(listView As ListView, view As View)
        listView.View = view
    End Sub

    Sub SetShowItemToolTips(listView As ListView, show As Boolean)
        listView.ShowItemToolTips = show
    End Sub

    Sub SetListViewOption(listView As ListView, allowColumnReorder As Boolean)
        listView.AllowColumnReorder = allowColumnReorder
    End Sub

    Sub SetListViewFullRowSelect(listView As ListView, fullRowSelect As Boolean)
        listView.FullRowSelect = fullRowSelect
    End Sub

    Sub SetListViewHideSelection(listView As ListView, hideSelection As Boolean)
        listView.HideSelection = hideSelection
    End Sub

    Sub SetListViewSelectOption(listView As ListView, multiSelect As Boolean)
        listView.MultiSelect = multiSelect
    End Sub

    Sub SetListViewStateImageBehavior(listView As ListView, useCompatible As Boolean)
        listView.UseCompatibleStateImageBehavior = useCompatible
    End Sub

    Sub SetListOption(listView As ListView, sorter As IComparer)
        listView.ListViewItemSorter = sorter
    End Sub

    Function GetColumns(listView As ListView) As ListView.ColumnHeaderCollection
        Return listView.Columns
    End Function

    Sub ClearColumns(columns As ListView.ColumnHeaderCollection)
        columns.Clear()
    End Sub

    Sub AddColumn(columns As ListView.ColumnHeaderCollection, text As String, width As Integer, alignment As HorizontalAlignment)
        columns.Add(text, width, alignment)
    End Sub

    Function GetColumn(columns As ListView.ColumnHeaderCollection, index As Integer) As ColumnHeader
        Return columns(index)
    End Function

    Function GetColumnAt(columns As ListView.ColumnHeaderCollection, index As Integer) As ColumnHeader
        Return GetColumn(columns, index)
    End Function

    Function ajh(columns As ListView.ColumnHeaderCollection, index As Integer) As ColumnHeader
        Return GetColumn(columns, index)
    End Function

    Sub SetColumnText(column As ColumnHeader, text As String)
        column.Text = text
    End Sub

    Function GetColumnHeaderWidth(column As ColumnHeader) As Integer
        Return column.Width
    End Function

    Function GetItems(listView As ListView) As ListView.ListViewItemCollection
        Return listView.Items
    End Function

    Function GetListViewItems(listView As ListView) As ListView.ListViewItemCollection
        Return GetItems(listView)
    End Function

    Sub ClearItems(items As ListView.ListViewItemCollection)
        items.Clear()
    End Sub

    Sub AddItem(items As ListView.ListViewItemCollection, item As ListViewItem)
        items.Add(item)
    End Sub

    Function GetCount(items As ListView.ListViewItemCollection) As Integer
        Return items.Count
    End Function

    Function GetItemCount(items As ListView.ListViewItemCollection) As Integer
        Return GetCount(items)
    End Function

    Function GetItemAt(items As ListView.ListViewItemCollection, index As Integer) As ListViewItem
        Return items(index)
    End Function

    Function GetListItem(items As ListView.ListViewItemCollection, index As Integer) As ListViewItem
        Return GetItemAt(items, index)
    End Function

    Function GetFocusedItem(listView As ListView) As ListViewItem
        Return listView.FocusedItem
    End Function

    Function GetSelectedIndices(listView As ListView) As ListView.SelectedIndexCollection
        Return listView.SelectedIndices
    End Function

    Function GetIndexAt(indices As ListView.SelectedIndexCollection, index As Integer) As Integer
        Return indices(index)
    End Function

    Function GetSelectedItems(listView As ListView) As ListView.SelectedListViewItemCollection
        Return listView.SelectedItems
    End Function

    Sub EnsureItemVisible(item As ListViewItem)
        item.EnsureVisible()
    End Sub

    Sub RevealItem(item As ListViewItem)
        EnsureItemVisible(item)
    End Sub

    Function GetItemText(item As ListViewItem) As String
        Return item.Text
    End Function

    Sub SetUseItemStyle(item As ListViewItem, useItemStyle As Boolean)
        item.UseItemStyleForSubItems = useItemStyle
    End Sub

    Sub SetItemStyle(item As ListViewItem, useItemStyle As Boolean)
        SetUseItemStyle(item, useItemStyle)
    End Sub

    Function GetSubItems(item As ListViewItem) As ListViewItem.ListViewSubItemCollection
        Return item.SubItems
    End Function

    Sub AddSubItem(subItems As ListViewItem.ListViewSubItemCollection, text As String)
        subItems.Add(text)
    End Sub

    Function GetSubItem(subItems As ListViewItem.ListViewSubItemCollection, index As Integer) As ListViewItem.ListViewSubItem
        Return subItems(index)
    End Function

    Function GetSubItemAt(subItems As ListViewItem.ListViewSubItemCollection, index As Integer) As ListViewItem.ListViewSubItem
        Return GetSubItem(subItems, index)
    End Function

    Function GetSubItemCount(subItems As ListViewItem.ListViewSubItemCollection) As Integer
        Return subItems.Count
    End Function

    Function ReadText(subItem As ListViewItem.ListViewSubItem) As String
        Return subItem.Text
    End Function

    Function GetSubItemText(subItem As ListViewItem.ListViewSubItem) As String
        Return ReadText(subItem)
    End Function

    Sub SetSubItemText(subItem As ListViewItem.ListViewSubItem, text As String)
        subItem.Text = text
    End Sub

    Sub SetSubItemForeColor(subItem As ListViewItem.ListViewSubItem, color As Color)
        subItem.ForeColor = color
    End Sub

    Sub SetSubItemBackColor(subItem As ListViewItem.ListViewSubItem, color As Color)
        subItem.BackColor = color
    End Sub

#End Region

End Module
