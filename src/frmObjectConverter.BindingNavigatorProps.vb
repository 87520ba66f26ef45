' Writes, through PrintLine to file number 3, the Visual Basic designer-style statements that set
' up a BindingNavigator named BindingNavigator1 and its toolstrip buttons, separators and labels.
' The flag mblnDataRepeater picks one of two variants. When it is set, the method also writes the
' TableAdapter and TableAdapterManager setup, binds the navigator to a BindingSource whose name
' starts with mstrConvName, and adds a save button. When it is clear, the navigator is bound to
' BindingSource1. File 3 must already be open, and mstrConvName and mstrDbName must be set before
' the call.
Partial Class frmObjectConverter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes every statement in one fixed order, with no return value. The "  '" lines become the
    ''' blank and title comment lines that divide the generated code into one section per component.
    ''' </summary>
    Public Sub PrintBindingNavigatorProps()
        If mblnDataRepeater Then
            ' Each PrintLine call writes its string as one whole line to file 3. The two leading
            ' spaces become the indent of the generated statement.
            PrintLine(3, "  '")
            PrintLine(3, "  '" & mstrConvName & "TableAdapter")
            PrintLine(3, "  '")
            ' ClearBeforeFill = True makes each Fill on the generated adapter empty the table
            ' before loading it, so loaded rows do not pile up.
            PrintLine(3, "  Me." & mstrConvName & "TableAdapter.ClearBeforeFill = True")
            PrintLine(3, "  '")
            PrintLine(3, "  'TableAdapterManager")
            PrintLine(3, "  '")
            ' Turning off BackupDataSetBeforeUpdate tells the manager not to copy the dataset
            ' before it saves.
            PrintLine(3, "  Me.TableAdapterManager.BackupDataSetBeforeUpdate = False")
            ' The manager is given the adapter under the same prefixed name that was set up in the
            ' section just above. For example, "Customers" links Me.CustomersTableAdapter.
            PrintLine(3, "  Me.TableAdapterManager." & mstrConvName & "TableAdapter = Me." & mstrConvName & "TableAdapter")
            ' The dataset type name comes from mstrDbName with everything from its last dot
            ' removed. For "Orders.mdb", InStrRev gives 7 and Left keeps 6 characters, "Orders".
            ' That result passes through ChkObjName, and "DataSetTableAdapters" is appended to it.
            ' If mstrDbName has no dot, InStrRev returns 0 and Left is called with length -1,
            ' which raises an ArgumentException.
            PrintLine(3, "  Me.TableAdapterManager.UpdateOrder = " & ChkObjName(Strings.Left(mstrDbName, InStrRev(mstrDbName, ".") - 1)) & "DataSetTableAdapters.TableAdapterManager.UpdateOrderOption.InsertUpdateDelete")
            PrintLine(3, "  '")
            PrintLine(3, "  '" & mstrConvName & "BindingNavigator")
            PrintLine(3, "  '")
        End If
        PrintLine(3, "  '")
        PrintLine(3, "  'BindingNavigator1")
        PrintLine(3, "  '")
        ' The AddNewItem, CountItem, DeleteItem and Move*Item properties tie each named button to
        ' its navigator action. Every name assigned here must match a field declared in the
        ' generated class.
        PrintLine(3, "  Me.BindingNavigator1.AddNewItem = Me.BindingNavigatorAddNewItem")
        ' A form that is not a DataRepeater form is bound through the BindingSource1 that its
        ' class declares.
        If mblnDataRepeater Then _
            PrintLine(3, "  Me.BindingNavigator1.BindingSource = Me." & mstrConvName & "BindingSource")
        If Not mblnDataRepeater Then PrintLine(3, "  Me.BindingNavigator1.BindingSource = Me.BindingSource1")
        PrintLine(3, "  Me.BindingNavigator1.CountItem = Me.BindingNavigatorCountItem")
        PrintLine(3, "  Me.BindingNavigator1.DeleteItem = Me.BindingNavigatorDeleteItem")
        ' Every item listed here is referenced by name in the generated code, so each one needs a
        ' matching field declaration in the generated class. The save item exists only for
        ' DataRepeater forms, under its prefixed name.
        PrintLine(3, "  Me.BindingNavigator1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.BindingNavigatorAddNewItem, Me.BindingNavigatorDeleteItem" & IIf(mblnDataRepeater, ", Me." & mstrConvName & "BindingNavigatorSaveItem", "") & "})")
        ' The location (0, 77), size 533 by 25 and TabIndex 7 are fixed numbers and do not depend
        ' on the form that is being converted.
        PrintLine(3, "  Me.BindingNavigator1.Location = New System.Drawing.Point(0, 77)")
        PrintLine(3, "  Me.BindingNavigator1.MoveFirstItem = Me.BindingNavigatorMoveFirstItem")
        PrintLine(3, "  Me.BindingNavigator1.MoveLastItem = Me.BindingNavigatorMoveLastItem")
        PrintLine(3, "  Me.BindingNavigator1.MoveNextItem = Me.BindingNavigatorMoveNextItem")
        PrintLine(3, "  Me.BindingNavigator1.MovePreviousItem = Me.BindingNavigatorMovePreviousItem")
        PrintLine(3, "  Me.BindingNavigator1.Name = ""BindingNavigator1""")
        PrintLine(3, "  Me.BindingNavigator1.PositionItem = Me.BindingNavigatorPositionItem")
        PrintLine(3, "  Me.BindingNavigator1.Size = New System.Drawing.Size(533, 25)")
        PrintLine(3, "  Me.BindingNavigator1.TabIndex = 7")
        PrintLine(3, "  Me.BindingNavigator1.Text = ""BindingNavigator1""")
        PrintLine(3, "  '")
        PrintLine(3, "  'BindingNavigatorAddNewItem")
        PrintLine(3, "  '")
        PrintLine(3, "  Me.BindingNavigatorAddNewItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image")
        ' Each image is read with Resources.GetObject using the key "<item name>.Image". The
        ' generated class therefore needs a Resources object whose resource file holds every such
        ' key.
        PrintLine(3, "  Me.BindingNavigatorAddNewItem.Image = CType(Resources.GetObject(""BindingNavigatorAddNewItem.Image""), System.Drawing.Image)")
        PrintLine(3, "  Me.BindingNavigatorAddNewItem.Name = ""BindingNavigatorAddNewItem""")
        PrintLine(3, "  Me.BindingNavigatorAddNewItem.RightToLeftAutoMirrorImage = True")
        PrintLine(3, "  Me.BindingNavigatorAddNewItem.Size = New System.Drawing.Size(23, 22)")
        PrintLine(3, "  Me.BindingNavigatorAddNewItem.Text = ""Add new""")
        PrintLine(3, "  '")
        PrintLine(3, "  'BindingNavigatorCountItem")
        PrintLine(3, "  '")
        PrintLine(3, "  Me.BindingNavigatorCountItem.Name = ""BindingNavigatorCountItem""")
        PrintLine(3, "  Me.BindingNavigatorCountItem.Size = New System.Drawing.Size(35, 22)")
        ' "of {0}" is a format string, and the BindingNavigator puts the record count in place of
        ' {0}.
        PrintLine(3, "  Me.BindingNavigatorCountItem.Text = ""of {0}""")
        PrintLine(3, "  Me.BindingNavigatorCountItem.ToolTipText = ""Total number of items""")
        PrintLine(3, "  '")
        PrintLine(3, "  'BindingNavigatorDeleteItem")
        PrintLine(3, "  '")
        PrintLine(3, "  Me.BindingNavigatorDeleteItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image")
        PrintLine(3, "  Me.BindingNavigatorDeleteItem.Image = CType(Resources.GetObject(""BindingNavigatorDeleteItem.Image""), System.Drawing.Image)")
        PrintLine(3, "  Me.BindingNavigatorDeleteItem.Name = ""BindingNavigatorDeleteItem""")
        PrintLine(3, "  Me.BindingNavigatorDeleteItem.RightToLeftAutoMirrorImage = True")
        PrintLine(3, "  Me.BindingNavigatorDeleteItem.Size = New System.Drawing.Size(23, 22)")
        PrintLine(3, "  Me.BindingNavigatorDeleteItem.Text = ""Delete""")
        PrintLine(3, "  '")
        PrintLine(3, "  'BindingNavigatorMoveFirstItem")
        PrintLine(3, "  '")
        PrintLine(3, "  Me.BindingNavigatorMoveFirstItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image")
        PrintLine(3, "  Me.BindingNavigatorMoveFirstItem.Image = CType(Resources.GetObject(""BindingNavigatorMoveFirstItem.Image""), System.Drawing.Image)")
        PrintLine(3, "  Me.BindingNavigatorMoveFirstItem.Name = ""BindingNavigatorMoveFirstItem""")
        PrintLine(3, "  Me.BindingNavigatorMoveFirstItem.RightToLeftAutoMirrorImage = True")
        PrintLine(3, "  Me.BindingNavigatorMoveFirstItem.Size = New System.Drawing.Size(23, 22)")
        PrintLine(3, "  Me.BindingNavigatorMoveFirstItem.Text = ""Move first""")
        PrintLine(3, "  '")
        PrintLine(3, "  'BindingNavigatorMovePreviousItem")
        PrintLine(3, "  '")
        PrintLine(3, "  Me.BindingNavigatorMovePreviousItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image")
        PrintLine(3, "  Me.BindingNavigatorMovePreviousItem.Image = CType(Resources.GetObject(""BindingNavigatorMovePreviousItem.Image""), System.Drawing.Image)")
        PrintLine(3, "  Me.BindingNavigatorMovePreviousItem.Name = ""BindingNavigatorMovePreviousItem""")
        PrintLine(3, "  Me.BindingNavigatorMovePreviousItem.RightToLeftAutoMirrorImage = True")
        PrintLine(3, "  Me.BindingNavigatorMovePreviousItem.Size = New System.Drawing.Size(23, 22)")
        PrintLine(3, "  Me.BindingNavigatorMovePreviousItem.Text = ""Move previous""")
        PrintLine(3, "  '")
        PrintLine(3, "  'BindingNavigatorSeparator")
        PrintLine(3, "  '")
        PrintLine(3, "  Me.BindingNavigatorSeparator.Name = ""BindingNavigatorSeparator""")
        ' Every separator gets the same 6 by 25 size, which matches the 25-pixel height of the
        ' navigator bar.
        PrintLine(3, "  Me.BindingNavigatorSeparator.Size = New System.Drawing.Size(6, 25)")
        PrintLine(3, "  '")
        PrintLine(3, "  'BindingNavigatorPositionItem")
        PrintLine(3, "  '")
        PrintLine(3, "  Me.BindingNavigatorPositionItem.AccessibleName = ""Position""")
        ' AutoSize is False so that the fixed 50 by 23 size set below is kept and not recalculated
        ' from the text.
        PrintLine(3, "  Me.BindingNavigatorPositionItem.AutoSize = False")
        PrintLine(3, "  Me.BindingNavigatorPositionItem.Name = ""BindingNavigatorPositionItem""")
        PrintLine(3, "  Me.BindingNavigatorPositionItem.Size = New System.Drawing.Size(50, 23)")
        ' The starting text "0" only holds the position box until the binding updates it.
        PrintLine(3, "  Me.BindingNavigatorPositionItem.Text = ""0""")
        PrintLine(3, "  Me.BindingNavigatorPositionItem.ToolTipText = ""Current position""")
        PrintLine(3, "  '")
        PrintLine(3, "  'BindingNavigatorSeparator1")
        PrintLine(3, "  '")
        PrintLine(3, "  Me.BindingNavigatorSeparator1.Name = ""BindingNavigatorSeparator1""")
        PrintLine(3, "  Me.BindingNavigatorSeparator1.Size = New System.Drawing.Size(6, 25)")
        PrintLine(3, "  '")
        PrintLine(3, "  'BindingNavigatorMoveNextItem")
        PrintLine(3, "  '")
        PrintLine(3, "  Me.BindingNavigatorMoveNextItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image")
        PrintLine(3, "  Me.BindingNavigatorMoveNextItem.Image = CType(Resources.GetObject(""BindingNavigatorMoveNextItem.Image""), System.Drawing.Image)")
        PrintLine(3, "  Me.BindingNavigatorMoveNextItem.Name = ""BindingNavigatorMoveNextItem""")
        PrintLine(3, "  Me.BindingNavigatorMoveNextItem.RightToLeftAutoMirrorImage = True")
        PrintLine(3, "  Me.BindingNavigatorMoveNextItem.Size = New System.Drawing.Size(23, 22)")
        PrintLine(3, "  Me.BindingNavigatorMoveNextItem.Text = ""Move next""")
        PrintLine(3, "  '")
        PrintLine(3, "  'BindingNavigatorMoveLastItem")
        PrintLine(3, "  '")
        PrintLine(3, "  Me.BindingNavigatorMoveLastItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image")
        PrintLine(3, "  Me.BindingNavigatorMoveLastItem.Image = CType(Resources.GetObject(""BindingNavigatorMoveLastItem.Image""), System.Drawing.Image)")
        PrintLine(3, "  Me.BindingNavigatorMoveLastItem.Name = ""BindingNavigatorMoveLastItem""")
        PrintLine(3, "  Me.BindingNavigatorMoveLastItem.RightToLeftAutoMirrorImage = True")
        PrintLine(3, "  Me.BindingNavigatorMoveLastItem.Size = New System.Drawing.Size(23, 22)")
        PrintLine(3, "  Me.BindingNavigatorMoveLastItem.Text = ""Move last""")
        PrintLine(3, "  '")
        PrintLine(3, "  'BindingNavigatorSeparator2")
        PrintLine(3, "  '")
        PrintLine(3, "  Me.BindingNavigatorSeparator2.Name = ""BindingNavigatorSeparator2""")
        PrintLine(3, "  Me.BindingNavigatorSeparator2.Size = New System.Drawing.Size(6, 25)")
        ' The save button is written only for DataRepeater forms, under the prefixed name that the
        ' AddRange list uses. For "Customers", the field is CustomersBindingNavigatorSaveItem and
        ' the image key is "CustomersBindingNavigatorSaveItem.Image". Unlike the other image
        ' buttons, no RightToLeftAutoMirrorImage line is written for it.
        If mblnDataRepeater Then
            PrintLine(3, "  '")
            PrintLine(3, "  '" & mstrConvName & "BindingNavigatorSaveItem")
            PrintLine(3, "  '")
            PrintLine(3, "  Me." & mstrConvName & "BindingNavigatorSaveItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image")
            ' The resource key is put together inside the generated string literal, so the doubled
            ' quotes around mstrConvName come out as one quoted key in the output.
            PrintLine(3, "  Me." & mstrConvName & "BindingNavigatorSaveItem.Image = CType(Resources.GetObject(""" & mstrConvName & "BindingNavigatorSaveItem.Image""), System.Drawing.Image)")
            PrintLine(3, "  Me." & mstrConvName & "BindingNavigatorSaveItem.Name = """ & mstrConvName & "BindingNavigatorSaveItem""")
            PrintLine(3, "  Me." & mstrConvName & "BindingNavigatorSaveItem.Size = New System.Drawing.Size(23, 22)")
            PrintLine(3, "  Me." & mstrConvName & "BindingNavigatorSaveItem.Text = ""Save Data""")
        End If
    End Sub

End Class
