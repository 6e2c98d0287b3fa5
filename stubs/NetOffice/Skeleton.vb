' Part of the NetOffice stand-in: the first placeholder type list; its types now live in the model files
' (NetOffice.vb, Application.vb, Workbook.vb, Worksheet.vb, Range.vb, Names.vb, Shapes.vb, OfficeApi.vb, Enums.vb).
