' Fills the calling form's data grid with schema attributes, schema classes or extended rights,
' according to the form's type flags, and then shows the form. LoadToForm tries all three lists in
' order, and each one returns at once unless its flag is set. Each list that runs adds rows to the
' same myDataGridView1, refreshes the status label through ToPageHelper.ToolStrip and calls Show.
' Attributes and classes come from collections already held in MustHaveHelper, while extended
' rights are read through ADChildren from the inherited item's domain.
Namespace AducPlus
    '' <summary>
    '' this class interface the form schema while contacting on object 
    '' i.e form DomainModify on click find schema
    '' </summary>
    Public Class FormSchema
        Private mycallform As FormSecond

        Public Sub New(ByVal sForm As FormSecond)
            mycallform = sForm
        End Sub

        Public Sub LoadToForm()
            ListSchemaAttributes()
            ListSchemaClasses()
            ListExtendedRights()
        End Sub

        Private Sub ListSchemaAttributes()
            '' <summary>
            '' call sub if set
            '' </summary>
            If Not mycallform.FormType.TypeIsSchemaAndAllAttributes Then
                Exit Sub
            End If
            AddSchemaRowsAttributes()
            Localization.Helpers.ToPageHelper.ToolStrip(mycallform.myDataGridView1, mycallform.myToolStripStatusLabel1)
            mycallform.Show()
        End Sub
        Private Sub AddSchemaRowsAttributes()
            '' <summary>
            '' add each row obtained from searching collection
            '' </summary>
            For Each newschema As AddSchema In Localization.Helpers.MustHaveHelper.SchemaAttributes
                AddAttributeItemToDgrid(newschema)
            Next
        End Sub
        Private Sub AddAttributeItemToDgrid(ByVal anewschema As AddSchema)
            '' <summary>
            '' cells values to each length
            '' </summary>
            Dim myrow As New myDataGridViewRow
            ' Cells are positional, six per row: name, GUID, the three Boolean flags as their
            ' ToString text such as True or False, and then the description.
            With myrow.Cells
                .Add(New myDataGridViewTextBoxCell(anewschema.Name))
                .Add(New myDataGridViewTextBoxCell(anewschema.Guid))
                .Add(New myDataGridViewTextBoxCell(anewschema.IsSingleValued.ToString))
                .Add(New myDataGridViewTextBoxCell(anewschema.IsOnTombstonedObject.ToString))
                .Add(New myDataGridViewTextBoxCell(anewschema.IsInGlobalCatalog.ToString))
                .Add(New myDataGridViewTextBoxCell(anewschema.Description))
            End With
            mycallform.myDataGridView1.Rows.Add(myrow)
        End Sub

        Private Sub ListSchemaClasses()
            '' <summary>
            '' call sub if set
            '' </summary>
            If Not mycallform.FormType.TypeIsSchemaAndAllClasses Then
                Exit Sub
            End If
            AddSchemaRowsClasses()
            Localization.Helpers.ToPageHelper.ToolStrip(mycallform.myDataGridView1, mycallform.myToolStripStatusLabel1)
            mycallform.Show()
        End Sub
        Private Sub AddSchemaRowsClasses()
            '' <summary>
            '' add each row obtained from searching collection
            '' </summary>
            For Each newschema As AddSchema In Localization.Helpers.MustHaveHelper.SchemaClasses
                AddClassItemToDgrid(newschema)
            Next
        End Sub
        Private Sub AddClassItemToDgrid(ByVal anewschema As AddSchema)
            '' <summary>
            '' cells values to each length
            '' </summary>
            Dim myrow As New myDataGridViewRow
            ' Four cells per row here, with SubclassOf in third place, so a class row is shorter
            ' than an attribute row.
            With myrow.Cells
                .Add(New myDataGridViewTextBoxCell(anewschema.Name))
                .Add(New myDataGridViewTextBoxCell(anewschema.Guid))
                .Add(New myDataGridViewTextBoxCell(anewschema.SubclassOf))
                .Add(New myDataGridViewTextBoxCell(anewschema.Description))
            End With
            mycallform.myDataGridView1.Rows.Add(myrow)
        End Sub

        Private Sub ListExtendedRights()
            If Not mycallform.FormType.TypeIsSchemaAndAllExtendedRights Then
                Exit Sub
            End If
            ' InheritedItem and its AddDomain must be set on the form before this runs. Its
            ' ExtendedRightsAdsPath is the container whose children ADChildren writes straight
            ' into the grid.
            Dim subs As New ADChildren(mycallform.InheritedItem.AddDomain.ExtendedRightsAdsPath)
            subs.DgridChildren(mycallform.myDataGridView1)
            Localization.Helpers.ToPageHelper.ToolStrip(mycallform.myDataGridView1, mycallform.myToolStripStatusLabel1)
            mycallform.Show()
        End Sub

    End Class
End Namespace
