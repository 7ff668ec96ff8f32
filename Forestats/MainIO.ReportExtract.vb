Option Strict Off
Option Explicit On

Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource

Partial Public Class MainIO
	
	
	
	Public Function ReportExtract() As Boolean
		
		'---------------------------------------------------------------------------------
		' Purpose: Perform the extract for a range of dates
		'
		' Accepts:
		'
		' Returns: Boolean
		'
		' Create: 7/24/2004
		'---------------------------------------------------------------------------------
		
100:
		On Error GoTo ReportExtractErr
		
		ReportExtract = False
		
		Dim sError As String
		Dim iFormula As Integer
		Dim bMetric As Boolean
		Dim dtUnitOfMeasure As DataTable
		Dim dtSpecies As DataTable
		Dim dtTreeClasses As DataTable
		Dim dtPrisms As DataTable
		Dim dtLandOwners As DataTable
		Dim drLandOwners As DataRow
		Dim dtProperties As DataTable
		Dim drProperties As DataRow
		Dim dtStands As DataTable
		Dim drStands As DataRow
		Dim dtPlots As DataTable
		Dim drPlots As DataRow
		Dim iNumberOfPlots As Integer
		Dim iPlot As Integer
		Dim dtTrees As DataTable
		Dim drTrees As DataRow
		Dim dPlotRadius As Decimal
		Dim iTotalNumberOfTrees As Integer
		Dim iTaperFactor As Integer
		Dim dTreeCount, dAveTreeCount As Decimal
		Dim drFind() As DataRow
		Dim iSlope As Integer
		Dim iPrismFactor As Integer
		Dim dtSlopes As DataTable
		Dim drSlopes() As DataRow
		Dim dSlopeFactor As Decimal
		Dim dDeduction As Decimal
		Dim iTotalTrees As Integer
		Dim dAveBasalAreaPerAcre, dTreeVolume, dTotalTreeCount As Decimal
		Dim iTwoInch As Integer
		
110:
		' Any non-empty text from either call counts as failure and ends the extract with False
		' before any figures are computed, without a message.
		If Len(Trim(TreesCalcDelete)) > 0 Then
			GoTo ExitFunction
		End If
		If Len(Trim(TreesCalcTimberDelete)) > 0 Then
			GoTo ExitFunction
		End If
		
		iTotalNumberOfTrees = 0
		iNumberOfPlots = 0
		
120:
		' Retrieve the unit of measure formula code and Metric indicator
		dtUnitOfMeasure = New DataTable
		dtUnitOfMeasure = UnitOfMeasureRead
		iFormula = dtUnitOfMeasure.Rows(0).Item("FormulaCode")
		bMetric = dtUnitOfMeasure.Rows(0).Item("Metric")
		
		' Retrieve the species table to get the default taper factor if needed
		dtSpecies = New DataTable
		dtSpecies = SpeciesRead
		
130:
		' Retrieve the tree classes table
		dtTreeClasses = New DataTable
		dtTreeClasses = TreeClassesRead
		
		' Retrieve the prisms table to get the prism factor
		dtPrisms = New DataTable
		dtPrisms = PrismsRead
		
140:
		' Retrieve slopes table to get the slope factor
		dtSlopes = New DataTable
		dtSlopes = SlopesRead
		
		dtLandOwners = New DataTable
		dtProperties = New DataTable
		
150:
		' Retrieve the stands table
		dtStands = New DataTable
		
200:
		' Retrieve the land owners table
		dtLandOwners = LandOwnersRead
		
		' Read the land owners dataset
		For Each drLandOwners In dtLandOwners.Rows
			' Retrieve the properties table
			dtProperties = PropertiesRead(drLandOwners.Item("Created"))
			
210:
			' Read the properties dataset
			For Each drProperties In dtProperties.Rows
				' Retrieve the stands table
				dtStands = StandsRead(drProperties.Item("Created"))
				
220:
				' Read the stands dataset
				For Each drStands In dtStands.Rows
					' Retrieve the plots table
					dtPlots = PlotsRead(drStands.Item("Created"))
					
					' Retrieve the slope from the slopes table, add default slope if needed
					drSlopes = dtSlopes.Select("Slope = " & drStands.Item("Slope"))
					' A slope missing from the table gives factor 1, which leaves the plot radius
					' unchanged.
					If drSlopes.Length = 0 Then
						iSlope = 1
						dSlopeFactor = 1
					Else
						iSlope = drSlopes(0).Item("Slope")
						dSlopeFactor = drSlopes(0).Item("Factor")
					End If
					
230:
					' Retrieve the prism factor from the prisms table, add default prism factor if needed
					drFind = dtPrisms.Select("PrismFactor = " & drStands.Item("PrismFactor"))
					' A prism factor missing from the table falls back to 10 with a radius of
					' 2.75, still scaled by the slope factor.
					If drFind.Length = 0 Then
						iPrismFactor = 10
						dPlotRadius = 2.75 * dSlopeFactor
					Else
						iPrismFactor = drFind(0).Item("PrismFactor")
						dPlotRadius = drFind(0).Item("PlotRadius") * dSlopeFactor
					End If
					' Round the plot radius to 3 decimal places
					dPlotRadius = System.Math.Round(dPlotRadius, 3)
					
240:
					' Get the total number of plots for the current stand
					iNumberOfPlots = dtPlots.Rows.Count
					
					' Count the total number of trees for the stand and save in variable iTotalTrees
					iTotalTrees = 0
					' This first pass over the plots sums Quantity for the whole stand, because
					' TreeCount divides by that stand total and needs it before any tree is
					' processed.
					For Each drPlots In dtPlots.Rows
						' Retrieve the trees table
						dtTrees = TreesRead(drPlots.Item("Created"))
						For Each drTrees In dtTrees.Rows
							iTotalTrees = iTotalTrees + drTrees.Item("Quantity")
						Next 
					Next 
					
250:
					' Get the average tree count per acre for the stand
					If iNumberOfPlots > 1 And drStands.Item("StandingTree") And Not drProperties.Item("Timber") Then
						' Average trees per plot applies only to standing-tree stands on
						' non-timber properties with more than one plot; all other stands get 1.
						' The "/" divides as a fraction, so 10 trees on 4 plots gives 2.5.
						dTotalTreeCount = CDec(iTotalTrees / iNumberOfPlots)
					Else
						dTotalTreeCount = 1
					End If
					
					' Total the values for each plot
					dAveTreeCount = 0
					
260:
					' Loop through the plots
					iPlot = 0
					For Each drPlots In dtPlots.Rows
						iPlot = iPlot + 1
						' Retrieve the trees table
						dtTrees = TreesRead(drPlots.Item("Created"))
						
						' Reset the number of trees
						iTotalNumberOfTrees = 0
						' Loop through the trees
						For Each drTrees In dtTrees.Rows
							iTotalNumberOfTrees = iTotalNumberOfTrees + drTrees.Item("Quantity")
						Next 
						
270:
						' Loop through the trees
						For Each drTrees In dtTrees.Rows
							
							' Retrieve the taper factor associated with the species, add default taper factor if needed
							If IsNumeric(drTrees.Item("TaperFactor")) Then
								iTaperFactor = drTrees.Item("TaperFactor")
							Else
								' The taper factor comes from the tree first, then from its
								' species, and otherwise is 78. The taper step treats 78 as
								' neutral.
								drFind = dtSpecies.Select("Code = '" & drTrees.Item("SpeciesCode") & "'")
								If drFind.Length = 0 Then
									iTaperFactor = 78
								Else
									If IsNumeric(drFind(0).Item("TaperFactor")) Then
										iTaperFactor = drFind(0).Item("TaperFactor")
									Else
										iTaperFactor = 78
									End If
								End If
							End If
							
280:
							' Branch to calculate cubic feet for timber trees
							If drProperties.Item("Timber") Then
								
								' Timber trees are saved per class inside VolumeCalcTimber. A
								' False result stops the whole extract.
								If Not VolumeCalcTimber(drTrees.Item("DBH"), drTrees.Item("Length"), drTrees.Item("ClassID"), iFormula, iTaperFactor, drTrees.Item("Created"), drTrees.Item("TreeID"), dtTreeClasses) Then
									MsgBox("Error during the volume calculation of timber", MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Error Creating Report")
									Exit Function
								End If
							Else
								' Retrieve the deduction percentage from the tree classes table
								drFind = dtTreeClasses.Select("ClassID = '" & drTrees.Item("ClassID") & "'")
								' A class missing from the table gives a deduction of 1, and that
								' reduces the tree's volume to 0.
								If drFind.Length = 0 Then
									dDeduction = 1
								Else
									dDeduction = drFind(0).Item("DeductionPercentage") / 100
								End If
								
								
290:
								' Get the even 2 inch diameter class
								iTwoInch = CalcTwoInch(drTrees.Item("DBH"))
								
300:
								' Get the tree count
								dTreeCount = TreeCount(dPlotRadius, drTrees.Item("DBH"), iTotalTrees)
								dAveTreeCount = dAveTreeCount + (dTreeCount * drTrees.Item("Quantity"))
								
310:
								' Branch to the volume calculation based on the formula code and the standing tree indicator
								dTreeVolume = VolumeCalc(drTrees.Item("DBH"), drTrees.Item("Length"), dDeduction, iFormula, iTaperFactor, dTreeCount, drStands.Item("StandingTree"))
								
320:
								dAveBasalAreaPerAcre = CalcBasalArea(drTrees.Item("DBH"), dTreeCount)
								
330:
								' Save the computed results in the temptreescalc table
								sError = (TreesCalcSave(drTrees.Item("Created"), drTrees.Item("TreeID"), dTreeCount, dAveBasalAreaPerAcre, dTreeVolume, iNumberOfPlots, iTwoInch, dTotalTreeCount))
								' A non-empty string from the save is an error message. It is
								' shown, and the extract returns False.
								If Len(Trim(sError)) > 0 Then
									MsgBox(sError, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Error creating Report")
									Exit Function
								End If
							End If
						Next 
					Next 
					
340:
					dAveTreeCount = 0
				Next 
			Next 
		Next 
		
400:
		' These totals run only after every tree row has been saved, and in this order. Each
		' returns error text, and non-empty text ends the extract with False and no message.
		sError = CStr(TreesCalcAveDiameterBySpecies)
		If Len(Trim(sError)) > 0 Then
			ReportExtract = False
			Exit Function
		End If
		
410:
		sError = CStr(TreesCalcAveDiameterByClass)
		If Len(Trim(sError)) > 0 Then
			ReportExtract = False
			Exit Function
		End If
		
420:
		sError = CStr(TreesCalcAveDiameterByClassSpecies)
		If Len(Trim(sError)) > 0 Then
			ReportExtract = False
			Exit Function
		End If
		
430:
		sError = TreesCalcTotalNo
		If Len(Trim(sError)) > 0 Then
			ReportExtract = False
			Exit Function
		End If
		
440:
		sError = TreesCalcTotalNoByClass
		If Len(Trim(sError)) > 0 Then
			ReportExtract = False
			Exit Function
		End If
		
450:
		sError = TreesCalcTimberTreeVolume
		If Len(Trim(sError)) > 0 Then
			ReportExtract = False
			Exit Function
		End If
		
499:
		' Successful report extraction, inform the caller
		ReportExtract = True
		Exit Function
		
		
ReportExtractErr: 
		' After the message, control falls through ExitFunction and returns False.
		MsgBox("Error (" & CStr(Err.Erl) & "): " & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Error creating Report")
		ReportExtract = False
ExitFunction: 
		
	End Function
	
	
	Private Function CalcTwoInch(ByVal iDBH As Integer) As Integer
		
		'---------------------------------------------------------------------------------
		' Purpose: Calculation of the even 2 inch diameter class
		'
		' Accepts: Integer - DBH
		'
		' Returns: Integer - Even inch diameter
		'
		' Create: 7/17/2004
		'---------------------------------------------------------------------------------
		Dim iInch, iEven As Integer
		
		' Check for even or odd number on the DBH
		iEven = iDBH Mod 2
		' Check for higher value on the odd 2 inch groupings
		iInch = iDBH \ 2
		' Odd diameters round up to the next even class: DBH 13 gives 13 \ 2 = 6, then 12, then
		' 14. DBH 12 stays 12.
		iInch = iInch * 2
		If iEven > 0 Then
			iInch = iInch + 2
		End If
		CalcTwoInch = iInch
		
	End Function
	
	
	Private Function VolumeCalcTimber(ByVal iDBH As Integer, ByVal dLength As Decimal, ByVal sClassID As String, ByVal iFormula As Integer, ByVal iTaperFactor As Integer, ByVal dtTreeCreated As Date, ByVal iTreeID As Integer, ByVal dtTreeClasses As DataTable) As Boolean
		
		'---------------------------------------------------------------------------------
		' Purpose: Calculation and save of the timber volume for each class of the tree
		'
		' Accepts: Integer - DBH
		'          Decimal - Length
		'          String - Class ID or list of class:percentage pairs separated by ;
		'          Integer - Formula code
		'          Integer - Taper factor
		'          Date - Tree created
		'          Integer - Tree ID
		'          DataTable - Tree classes
		'
		' Returns: Boolean
		'---------------------------------------------------------------------------------
		
100:
		On Error GoTo VolumeCalcTimberErr
		
		Dim dVolume, dDeduction As Decimal
		Dim drFind() As DataRow
		Dim dPercentage, dTreeVolume As Decimal
		Dim iPos As Integer
		Dim sError As String
		Dim sCreated As String
		Dim dLogs As Decimal
		Dim dTaper As Decimal
		Dim iColon As Integer
		Dim sClasses() As String
		Dim sClass, sPercent As String
		
		VolumeCalcTimber = False
		dTreeVolume = 0
		
110:
		sCreated = dtTreeCreated.ToString
		
200:
		' Branch to the volume calculation based on the formula code
		If iFormula = 7 Then
			dTreeVolume = UserDefinedVolumeCalc(iDBH, dLength, True)
		Else
210:
			' Get the number of logs
			If iFormula < 4 Then
				' CInt rounds half to even, so a length of 20 gives 20 / 8 = 2.5, which becomes 2
				' sections and then 1 log. A length of 32 gives 2 logs. When iFormula is 4 or
				' more, 18 feet gives 3 × 0.375 = 1.125.
				dLogs = CInt(dLength / 8)
				dLogs = dLogs * 0.5
			Else
				dLogs = CInt(dLength / 6)
				dLogs = dLogs * 0.375
			End If
			
220:
			Select Case iFormula
				Case 2, 5
					dTreeVolume = 17.53508 * dLogs - 0.59242 * dLogs ^ 2 - 22.50365 + (3.02988 - 0.02302 * dLogs ^ 2 - 4.34381 * dLogs) * iDBH + (0.51593 * dLogs - 0.02035 * dLogs ^ 2 - 0.01969) * iDBH ^ 2
				Case 3, 6
					dTreeVolume = 1.52968 * dLogs ^ 2 + 9.58615 * dLogs - 13.35212 + (1.7962 - 0.27465 * dLogs ^ 2 - 2.59995 * dLogs) * iDBH + (0.04482 - 0.00961 * dLogs ^ 2 + 0.45997 * dLogs) * iDBH ^ 2
				Case Else
					dTreeVolume = 0.55743 * dLogs ^ 2 + 41.51275 * dLogs - 29.37337 + (2.78043 - 0.04516 * dLogs ^ 2 - 8.77272 * dLogs) * iDBH + (0.04177 - 0.01578 * dLogs ^ 2 + 0.59042 * dLogs) * iDBH ^ 2
			End Select
			
230:
			' Adjust the volume by the taper factor
			dTaper = (iTaperFactor - 78) * 0.03
			dTreeVolume = dTreeVolume + (dTreeVolume * dTaper)
		End If
		
300:
		' sClassID is either one class or pairs separated by ";" as "class:percent". A single
		' class is saved with percentage 100.
		iPos = InStr(sClassID, ";")
		
310:
		' Single class for the tree
		If iPos = 0 Then
			dPercentage = 1
			dVolume = dTreeVolume
			
320:
			' Retrieve the deduction percentage from the tree classes table
			drFind = dtTreeClasses.Select("ClassID = '" & sClassID & "'")
			If drFind.Length = 0 Then
				dDeduction = 1
			Else
				dDeduction = drFind(0).Item("DeductionPercentage") / 100
			End If
			
330:
			dVolume = dVolume * (1 - dDeduction)
			' The volume is rounded to 5 places before the negative check and then stored at 2
			' places.
			dVolume = System.Math.Round(dVolume, 5)
			If dVolume < 0 Then
				dVolume = 0
			End If
			dVolume = System.Math.Round(dVolume, 2)
			
340:
			sError = TreesCalcTimberSave(CDate(sCreated), iTreeID, sClassID, 100, dVolume)
			If Len(Trim(sError)) > 0 Then
				Exit Function
			End If
			
350:
		Else
			' Several classes with their percentages
			sClasses = Split(sClassID, ";")
			
360:
			For iPos = LBound(sClasses) To UBound(sClasses)
				iColon = InStr(sClasses(iPos), ":")
				
370:
				If iColon > 0 Then
					' An entry with no colon or with a non-numeric percent is skipped and nothing
					' is saved for it. The percentages are not checked to add up to 100.
					sClass = Mid(sClasses(iPos), 1, iColon - 1)
					sPercent = Mid(sClasses(iPos), iColon + 1)
					
380:
					If IsNumeric(sPercent) Then
						' CInt rounds the percent to a whole number, so 33.5 is saved as 34.
						dPercentage = CInt(sPercent)
						dVolume = dTreeVolume * (dPercentage / 100)
						drFind = dtTreeClasses.Select("ClassID = '" & sClass & "'")
						If drFind.Length = 0 Then
							dDeduction = 1
						Else
							dDeduction = drFind(0).Item("DeductionPercentage") / 100
						End If
						
390:
						dVolume = dVolume * (1 - dDeduction)
						dVolume = System.Math.Round(dVolume, 5)
						If dVolume < 0 Then
							dVolume = 0
						End If
						dVolume = System.Math.Round(dVolume, 2)
						sError = TreesCalcTimberSave(CDate(sCreated), iTreeID, sClass, dPercentage, dVolume)
						If Len(Trim(sError)) > 0 Then
							Exit Function
						End If
					End If
				End If
			Next 
		End If
		
900:
		VolumeCalcTimber = True
		
' An error jumps here and leaves the result False. The normal path reaches this label only after
' setting True.
VolumeCalcTimberErr: 
999:
	End Function
	
	
	Private Function VolumeCalc(ByVal iDBH As Integer, ByVal dLength As Decimal, ByVal dDeduction As Decimal, ByVal iFormula As Integer, ByVal iTaperFactor As Integer, ByVal dTreeCount As Decimal, ByVal bStandingTree As Boolean) As Decimal
		
		'---------------------------------------------------------------------------------
		' Purpose: Calculation of the volume for the current tree group
		'
		' Accepts: Integer - DBH
		'          Decimal - Length
		'          Decimal - Deduction
		'          Integer - Formula code
		'          Integer - Taper factor
		'          Decimal - Number of trees per acre
		'          Boolean - Standing tree indicator
		'
		' Returns: Decimal - Volume
		'---------------------------------------------------------------------------------
		Dim dLogs As Decimal
		Dim dTaper As Decimal
		
100:
		VolumeCalc = 0
		On Error GoTo VolumeCalcErr
		
200:
		If bStandingTree Then
			If iFormula = 7 Then
				VolumeCalc = UserDefinedVolumeCalc(iDBH, dLength, bStandingTree)
			Else
210:
				' Get the number of logs
				If iFormula < 4 Then
					dLogs = CInt(dLength / 8)
					dLogs = dLogs * 0.5
				Else
					dLogs = CInt(dLength / 6)
					dLogs = dLogs * 0.375
				End If
				
220:
				Select Case iFormula
					Case 2, 5
						VolumeCalc = 17.53508 * dLogs - 0.59242 * dLogs ^ 2 - 22.50365 + (3.02988 - 0.02302 * dLogs ^ 2 - 4.34381 * dLogs) * iDBH + (0.51593 * dLogs - 0.02035 * dLogs ^ 2 - 0.01969) * iDBH ^ 2
					Case 3, 6
						VolumeCalc = 1.52968 * dLogs ^ 2 + 9.58615 * dLogs - 13.35212 + (1.7962 - 0.27465 * dLogs ^ 2 - 2.59995 * dLogs) * iDBH + (0.04482 - 0.00961 * dLogs ^ 2 + 0.45997 * dLogs) * iDBH ^ 2
					Case Else
						VolumeCalc = 0.55743 * dLogs ^ 2 + 41.51275 * dLogs - 29.37337 + (2.78043 - 0.04516 * dLogs ^ 2 - 8.77272 * dLogs) * iDBH + (0.04177 - 0.01578 * dLogs ^ 2 + 0.59042 * dLogs) * iDBH ^ 2
				End Select
				
230:
				' Adjust the volume by the taper factor
				dTaper = (iTaperFactor - 78) * 0.03
				VolumeCalc = VolumeCalc + (VolumeCalc * dTaper)
			End If
			
240:
			' For standing trees, the result is volume per tree after deduction, multiplied by
			' trees per acre and rounded to 5 places.
			VolumeCalc = (VolumeCalc * (1 - dDeduction)) * dTreeCount
			VolumeCalc = System.Math.Round(VolumeCalc, 5)
		Else
300:
			If iFormula = 7 Then
				VolumeCalc = UserDefinedVolumeCalc(iDBH, dLength, bStandingTree)
			Else
310:
				Select Case iFormula
					Case 2, 5
						VolumeCalc = (0.79 * iDBH ^ 2 - 2 * iDBH - 4) * dLength / 16
					Case 3, 6
						VolumeCalc = 0.04976191 * dLength * iDBH ^ 2 + 0.006220239 * dLength ^ 2 * iDBH - 0.1854762 * dLength * iDBH + 0.000259176 * dLength ^ 3 - 0.01159226 * dLength ^ 2 + 0.04222222 * dLength
					Case Else
						VolumeCalc = (iDBH - 4) ^ 2 * (dLength / 16)
				End Select
			End If
			
320:
			' For non-standing trees, Fix truncates toward zero, so 12.9 becomes 12.
			VolumeCalc = VolumeCalc * dTreeCount
			VolumeCalc = Fix(VolumeCalc)
		End If
		
330:
		If VolumeCalc < 0 Then
			VolumeCalc = 0
		End If
		
' After an error, the function returns whatever value had been assigned so far, starting from 0.
VolumeCalcErr: 
999:
	End Function
	
	
	Private Function UserDefinedVolumeCalc(ByVal iDBH As Integer, ByVal dLength As Decimal, ByVal bStandingTree As Boolean) As Decimal
		
		'---------------------------------------------------------------------------------
		' Purpose: Lookup of the volume in the user defined unit of measure table
		'
		' Accepts: Integer - DBH
		'          Decimal - Length
		'          Boolean - Standing tree indicator
		'
		' Returns: Decimal - Volume
		'---------------------------------------------------------------------------------
		
100:
		On Error GoTo UserDefinedVolumeCalcErr
		
		Dim b16Foot As Boolean
		Dim dTableLength As Decimal
		Dim dtUserDefined As DataTable
		Dim iTableDBH As Integer
		Dim rs As ADODB.Recordset
		Dim dLogs As Decimal
		
		UserDefinedVolumeCalc = 0
		
110:
		' When the settings table has no row, 16-foot logs are assumed.
		b16Foot = True
		rs = New ADODB.Recordset
		
200:
		' Retrieve the user defined display settings
		dtUserDefined = New DataTable
		dtUserDefined = UnitOfMeasureUserDefinedDisplayRead
		
210:
		If dtUserDefined.Rows.Count > 0 Then
			b16Foot = dtUserDefined.Rows(0).Item("16ft")
		End If
		
220:
		If Not EstablishConnection() Then
			Exit Function
		End If
		
300:
		If bStandingTree Then
			' Get the number of logs
			If b16Foot Then
				' Standing lengths become half-logs: 32 feet gives 2 with 16-foot logs, and 36
				' feet gives 3 otherwise. CInt rounds half to even.
				dLogs = CInt(dLength / 8)
			Else
				dLogs = CInt(dLength / 6)
			End If
			dLogs = dLogs * 0.5
			
310:
			' Str always writes "." as the decimal separator whatever the regional settings are.
			' Trim removes the leading space it adds to positive numbers.
			rs = oConn.Execute("select max(DBH) from UnitOfMeasureUserDefined where DBH <= " & Trim(Str(iDBH)) & " and StandingTree = True;")
			' max() over no matching rows still returns one row holding Null, so EOF is not
			' reached. The assignment then raises an error, and the function returns 0.
			If rs.EOF Then
				Exit Function
			End If
			iTableDBH = rs.Fields(0).Value
			rs.Close()
			
320:
			' DBH and length each step down independently to the largest table value not above the
			' tree's. The pair may then have no row, and that returns 0.
			rs = oConn.Execute("select max(Length) from UnitOfMeasureUserDefined where Length <= " & Trim(Str(dLogs)) & " and StandingTree = True;")
			If rs.EOF Then
				Exit Function
			End If
			dTableLength = rs.Fields(0).Value
			rs.Close()
			
330:
			rs = oConn.Execute("select Volume from UnitOfMeasureUserDefined where DBH = " & Trim(Str(iTableDBH)) & " and Length = " & Trim(Str(dTableLength)) & " and StandingTree = True;")
			If rs.EOF Then
				Exit Function
			End If
			UserDefinedVolumeCalc = rs.Fields(0).Value
			rs.Close()
			
400:
		Else
			' Non-standing lookups use the length as given rather than a log count.
			rs = oConn.Execute("select max(DBH) from UnitOfMeasureUserDefined where DBH <= " & Trim(Str(iDBH)) & " and StandingTree = False;")
			If rs.EOF Then
				Exit Function
			End If
			iTableDBH = rs.Fields(0).Value
			rs.Close()
			
410:
			rs = oConn.Execute("select max(Length) from UnitOfMeasureUserDefined where Length <= " & Trim(Str(dLength)) & " and StandingTree = False;")
			If rs.EOF Then
				Exit Function
			End If
			dTableLength = rs.Fields(0).Value
			rs.Close()
			
420:
			rs = oConn.Execute("select Volume from UnitOfMeasureUserDefined where DBH = " & Trim(Str(iTableDBH)) & " and Length = " & Trim(Str(dTableLength)) & " and StandingTree = False;")
			If rs.EOF Then
				Exit Function
			End If
			UserDefinedVolumeCalc = rs.Fields(0).Value
			rs.Close()
		End If
		
UserDefinedVolumeCalcErr: 
999:
	End Function
	
	
	Private Function CalcBasalArea(ByVal iDBH As Integer, ByVal dTreeCount As Decimal) As Decimal
		
		'---------------------------------------------------------------------------------
		' Purpose: Calculation of basal area for the current tree group
		'
		' Accepts: Integer - DBH
		'          Decimal - Number of trees per acre based on the diameter for this species
		'
		' Returns: Decimal - Basal area for this species
		'
		' Create: 7/09/2004
		'---------------------------------------------------------------------------------
		Dim dAveBasalArea As Decimal
		
		' Calculation the average basal area of trees based on diameter and average diameter
		dAveBasalArea = ((dTreeCount * (iDBH ^ 2)) * 3.141592653589793 / 576)
		dAveBasalArea = System.Math.Round(dAveBasalArea, 6)
		CalcBasalArea = dAveBasalArea
		
	End Function
	
	
	Private Function TreeCount(ByVal dPlotRadius As Decimal, ByVal iDBH As Integer, ByVal iTotalNumberOfTrees As Integer) As Decimal
		
		'---------------------------------------------------------------------------------
		' Purpose: Calculation of tree counts per acre for the current tree group
		'
		' Accepts: Decimal - Plot radius
		'          Integer - DBH
		'          Integer - Total number of trees on all the plots
		'
		' Returns: Decimal - Number of trees per acre based on the diameter for this species
		'
		' Create: 7/09/2004
		'---------------------------------------------------------------------------------
		Dim dArea As Decimal
		
		' Determine the plot area based on the diameter
		dArea = (dPlotRadius * iDBH) ^ 2 * 3.141592653589793
		
		' Calculate the number of trees per acre based on the given prism factor
		TreeCount = ((43560 / dArea) / iTotalNumberOfTrees)
		TreeCount = System.Math.Round(TreeCount, 6)
	End Function
End Class
