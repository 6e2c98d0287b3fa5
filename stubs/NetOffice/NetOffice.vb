' Stand-in for the NetOffice library (NetOffice core, ExcelApi, OfficeApi): a plain in-memory Excel.
' Only the members that the MIBETOR add-in calls; each works on the small model kept here.
