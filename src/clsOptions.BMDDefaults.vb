' Supplies the default option values for the source set-up dialogue, one public method per record
' type: baptism, birth, marriage, death and burial. Each method writes its settings one key at a
' time through SetStringValue, SetBooleanValue and SetIntegerValue, and passes one fixed code
' string to every call: "02" baptism, "06" birth, "03" marriage, "04" death and "05" burial. No
' method calls another, so the shown code puts no order on them. Most key names and values repeat
' in every method. Only the code string, the filter and type strings, the title templates and a
' few type-specific keys set the record types apart.
Partial Public Class clsOptions

#Region "Source Set Up Dialogue Box Default Values"

	''' <summary>
	''' Writes the baptism defaults under code "02". It differs from the other four methods by
	''' setting RequireAgeQualifier, and it shares EstimateDOBFromBaptism with the burial method
	''' only. DefaultType is "Parish Register", so ShowTypeList is True, as for marriage and burial.
	''' </summary>
	Public Sub SetBaptismDefaultValues()

		'0 - Set Up

		SetStringValue("ImagePath", "", "02", True, False)

		' The two image rename flags start False. The three image option integers start at -1, not
		' the 0 given to AssociatedIndividualDefault and CitationEntryDate. Every method repeats
		' this pairing of -1 and 0, so keep the two distinct when editing any of them.
		SetBooleanValue("ImageRenameSet", False, "02", True, True)
		SetBooleanValue("ImageRename", False, "02", True, True)
		SetIntegerValue("ImageTitleOption", -1, "02", True, True)
		SetIntegerValue("ImageTitleOptionPaste", -1, "02", True, True)
		SetIntegerValue("ImageRenamePaste", -1, "02", True, True)

		' ImagePath and CopyToImagePath are the only calls in each method that pass False as the
		' last argument; every other key passes True. All five methods keep this split.
		SetStringValue("CopyToImagePath", "", "02", True, False)

		' The flag name and tag default to empty strings, as does SourceConvertAutoTemplate below.
		SetStringValue("FlagName", "", "02", True, True)
		SetStringValue("FlagTag", "", "02", True, True)

		SetStringValue("SourceConvertAutoTemplate", "", "02", True, True)

		' Integer 0 is the stored default here, in the same form for all five record types.
		SetIntegerValue("AssociatedIndividualDefault", 0, "02", True, True)
		' The filter is a semicolon-separated list of PREFIX:word pairs, and each word appears
		' once under TEXT and once under TYPE. Here that gives four entries for two words, Baptism
		' and Christening. Birth and death have two entries, marriage four and burial six.
		SetStringValue("SourceFilter", "TEXT:Baptism;TYPE:Baptism;TEXT:Christening;TYPE:Christening", "02", True, True)

		'1. Source Details

		'1a - Source Title  

		SetIntegerValue("Method", ESourceTitleMethod.eMethodTemplate, "02", True, True)

		' The title template is built from brace-delimited placeholders, and the parentheses
		' around {ADDR} are literal text kept in the template.
		SetStringValue("Method1TitleTemplate", "{SOURCETYPE} {PLACE} ({ADDR}) {DATE} {KEYPERSON}", "02", True, True)
		' The image template is the title template with " ({IMAGEINFO})" appended. Change the two
		' together if the title layout changes, as every method keeps them paired this way.
		SetStringValue("ImageTemplate", "{SOURCETYPE} {PLACE} ({ADDR}) {DATE} {KEYPERSON} ({IMAGEINFO})", "02", True, True)
		' Of the three Method1 flags below, only the publication-information reference starts
		' True. Where-in-source and add-source-data start False in every record type.
		SetBooleanValue("Method1ReferenceInPublicationInformation", True, "02", True, True)
		SetBooleanValue("Method1ReferenceInWhereInSource", False, "02", True, True)
		SetBooleanValue("Method1AddSourceData", False, "02", True, True)

		' Method2 uses an enum value from ESourceImage, not a Boolean, and the main-fact-only flag
		' below starts True.
		SetIntegerValue("Method2AddImages", ESourceImage.eAddImages, "02", True, True)
		SetBooleanValue("Method2AddImagesJustMainFact", True, "02", True, True)
		' The Method2 title adds a literal "s" straight after {SOURCETYPE} and drops the date,
		' address and person placeholders that Method1 uses.
		SetStringValue("Method2TitleTemplate", "{SOURCETYPE}s {PLACE}", "02", True, True)

		SetBooleanValue("Method2SharedNote", True, "02", True, True)

		' SourceType is stored as a template holding only the {SOURCETYPE} placeholder, not as
		' fixed text.
		SetStringValue("SourceType", "{SOURCETYPE}", "02", True, True)

		'1b - Citation

		SetIntegerValue("CitationEntryDate", 0, "02", True, True)
		' CertaintyAssessment and Assessment in the index group both start as empty strings.
		SetStringValue("CertaintyAssessment", "", "02", True, True)
		' Occupation suggestion starts True, but recording age with residence starts False. Only
		' the birth method sets that age flag True.
		SetBooleanValue("SuggestOccupation", True, "02", True, True)
		SetBooleanValue("OccupationResidenceRecordAge", False, "02", True, True)
		SetBooleanValue("OccupationRecordPlace", True, "02", True, True)

		' ChristeningNotBaptism is set False for baptism, birth, death and burial; the marriage
		' method never sets it.
		SetBooleanValue("ChristeningNotBaptism", False, "02", True, True)
		SetBooleanValue("BirthEvents", True, "02", True, True)

		' The same "1m" string is stored here and in the burial method; no other method writes
		' this key.
		SetStringValue("EstimateDOBFromBaptism", "1m", "02", True, True)

		' BirthExistingCitation, like DeathExistingCitation further on, starts False in every
		' method.
		SetBooleanValue("BirthExistingCitation", False, "02", True, True)

		' Three of the four missing-data warnings start True, and the repository warning starts
		' False. The same pattern holds in all five methods.
		SetBooleanValue("WarnIfNoSourceText", True, "02", True, True)
		SetBooleanValue("WarnIfNoImages", True, "02", True, True)
		SetBooleanValue("WarnIfNoRefID", True, "02", True, True)
		SetBooleanValue("WarnIfNoRepository", False, "02", True, True)

		'1c - Retain Form

		SetBooleanValue("RetainSource", True, "02", True, True)
		' Every Retain key starts True. Some names contain a space ("RetainRef ID", "RetainOther
		' Info"), so any code that looks them up must use the exact spelling.
		SetBooleanValue("RetainRepository", True, "02", True, True)
		SetBooleanValue("RetainPlace", True, "02", True, True)
		SetBooleanValue("RetainAddress", True, "02", True, True)
		SetBooleanValue("RetainDate", True, "02", True, True)
		SetBooleanValue("RetainParents", True, "02", True, True)
		SetBooleanValue("RetainRef ID", True, "02", True, True)
		SetBooleanValue("RetainOther Info", True, "02", True, True)

		' RetainMinister sits apart from the other retain keys but is set True in every method, as
		' is DisplayRetainForm.
		SetBooleanValue("RetainMinister", True, "02", True, True)

		SetBooleanValue("DisplayRetainForm", True, "02", True, True)

		'2. Media

		SetStringValue("ImageKeywords", "-", "02", True, True)

		'3. Events

		SetBooleanValue("DeathEvents", True, "02", True, True)
		' DeathEvents and DeceasedBlankDate start True and DeathExistingCitation starts False, the
		' same in all five methods.
		SetBooleanValue("DeceasedBlankDate", True, "02", True, True)
		SetBooleanValue("DeathExistingCitation", False, "02", True, True)

		'4. Master Individual Record

		SetBooleanValue("AutoTextUseMarriedName", False, "02", True, True)
		' RequireAgeQualifier is written only by this baptism method.
		SetBooleanValue("RequireAgeQualifier", False, "02", True, True)

		'5. Index

		SetBooleanValue("ShortTitle", False, "02", True, True)
		' Short titles are off by default, and the short templates copy the full Method1 and
		' Method2 templates. The death method is the only one whose Method1 short template is
		' shorter than its full title.
		SetStringValue("Method1ShortTitleTemplate", "{SOURCETYPE} {PLACE} ({ADDR}) {DATE} {KEYPERSON}", "02", True, True)
		SetStringValue("Method2ShortTitleTemplate", "{SOURCETYPE}s {PLACE}", "02", True, True)

		SetStringValue("Assessment", "", "02", True, True)
		' Method2TemplateSourcesCitationFieldsOnly starts True in every method.
		SetBooleanValue("Method2TemplateSourcesCitationFieldsOnly", True, "02", True, True)

		SetBooleanValue("ShowIndexField", True, "02", True, True)

		'6 Custom code

		'Type

		SetStringValue("DefaultType", "Parish Register", "02", True, True)
		' TypeRetain starts False everywhere, so the default type shown in the field above is not
		' carried over by default.
		SetBooleanValue("TypeRetain", False, "02", True, True)

		' ShowTypeList is True for the three parish-register types and False for the two
		' certificate types, birth and death.
		SetBooleanValue("ShowTypeList", True, "02", True, True)
		' Each record type names its own subtype list, e.g. "Baptism Subtype" here and "Burial
		' Subtype" for burial, while OccupationListName is "Occupation" for all of them.
		SetStringValue("TypeListName", "Baptism Subtype", "02", True, True)

		SetBooleanValue("OccupationList", True, "02", True, True)
		SetStringValue("OccupationListName", "Occupation", "02", True, True)

		' Method1DisplaySourceNote ends every method with the value True.
		SetBooleanValue("Method1DisplaySourceNote", True, "02", True, True)

	End Sub

	''' <summary>
	''' Writes the birth defaults under code "06". It is the only method that sets
	''' OccupationRegistrationDate and the only one with OccupationResidenceRecordAge True. With the
	''' death method it shares the informant keys and PlaceAddressAutoPopulate. It sets neither
	''' EstimateDOBFromBaptism nor BirthEventsAlwaysOffer.
	''' </summary>
	Public Sub SetBirthDefaultValues()

		'0. Set Up

		SetStringValue("ImagePath", "", "06", True, False)

		SetBooleanValue("ImageRenameSet", False, "06", True, True)
		SetBooleanValue("ImageRename", False, "06", True, True)
		SetIntegerValue("ImageTitleOption", -1, "06", True, True)
		SetIntegerValue("ImageTitleOptionPaste", -1, "06", True, True)
		SetIntegerValue("ImageRenamePaste", -1, "06", True, True)

		SetStringValue("CopyToImagePath", "", "06", True, False)

		SetStringValue("FlagName", "", "06", True, True)
		SetStringValue("FlagTag", "", "06", True, True)

		SetStringValue("SourceConvertAutoTemplate", "", "06", True, True)

		SetIntegerValue("AssociatedIndividualDefault", 0, "06", True, True)
		' Two entries: Birth under TEXT and under TYPE.
		SetStringValue("SourceFilter", "TEXT:Birth;TYPE:Birth", "06", True, True)

		'1. Source Details

		'1a - Source Title
		SetIntegerValue("Method", ESourceTitleMethod.eMethodTemplate, "06", True, True)

		SetStringValue("Method1TitleTemplate", "{SOURCETYPE} {PLACE} ({ADDR}) {DATE} {KEYPERSON}", "06", True, True)
		SetStringValue("ImageTemplate", "{SOURCETYPE} {PLACE} ({ADDR}) {DATE} {KEYPERSON} ({IMAGEINFO})", "06", True, True)
		SetBooleanValue("Method1ReferenceInPublicationInformation", True, "06", True, True)
		SetBooleanValue("Method1ReferenceInWhereInSource", False, "06", True, True)
		SetBooleanValue("Method1AddSourceData", False, "06", True, True)

		SetIntegerValue("Method2AddImages", ESourceImage.eAddImages, "06", True, True)
		SetBooleanValue("Method2AddImagesJustMainFact", True, "06", True, True)
		SetStringValue("Method2TitleTemplate", "{SOURCETYPE}s {PLACE}", "06", True, True)

		SetBooleanValue("Method2SharedNote", True, "06", True, True)

		SetStringValue("SourceType", "{SOURCETYPE}", "06", True, True)

		'1b - Citation
		SetIntegerValue("CitationEntryDate", 0, "06", True, True)
		SetStringValue("CertaintyAssessment", "", "06", True, True)
		SetBooleanValue("SuggestOccupation", True, "06", True, True)
		' Set True here, unlike the False stored for baptism, marriage, death and burial.
		SetBooleanValue("OccupationResidenceRecordAge", True, "06", True, True)
		SetBooleanValue("OccupationRecordPlace", True, "06", True, True)
		SetBooleanValue("ChristeningNotBaptism", False, "06", True, True)
		SetBooleanValue("BirthEvents", True, "06", True, True)
		SetBooleanValue("BirthExistingCitation", False, "06", True, True)

		SetBooleanValue("WarnIfNoSourceText", True, "06", True, True)
		SetBooleanValue("WarnIfNoImages", True, "06", True, True)
		SetBooleanValue("WarnIfNoRefID", True, "06", True, True)
		SetBooleanValue("WarnIfNoRepository", False, "06", True, True)

		'1c - Retain Form
		SetBooleanValue("RetainSource", True, "06", True, True)
		SetBooleanValue("RetainRepository", True, "06", True, True)
		SetBooleanValue("RetainPlace", True, "06", True, True)
		SetBooleanValue("RetainAddress", True, "06", True, True)
		SetBooleanValue("RetainDate", True, "06", True, True)
		SetBooleanValue("RetainParents", True, "06", True, True)
		SetBooleanValue("RetainRef ID", True, "06", True, True)
		SetBooleanValue("RetainOther Info", True, "06", True, True)
		SetBooleanValue("RetainMinister", True, "06", True, True)
		SetBooleanValue("DisplayRetainForm", True, "06", True, True)

		'2. Media
		SetStringValue("ImageKeywords", "-", "06", True, True)

		'3. Events
		SetBooleanValue("DeathEvents", True, "06", True, True)
		SetBooleanValue("DeceasedBlankDate", True, "06", True, True)
		SetBooleanValue("DeathExistingCitation", False, "06", True, True)

		'4. Master Individual Record
		SetBooleanValue("AutoTextUseMarriedName", False, "06", True, True)
		' These two registration keys sit in the master-record group here. The death method writes
		' WarnIfNoRegistrationDate in its citation group instead and does not set
		' OccupationRegistrationDate.
		SetBooleanValue("WarnIfNoRegistrationDate", True, "06", True, True)
		SetBooleanValue("OccupationRegistrationDate", True, "06", True, True)
		' InformantWitness and the role text "Informant" are written only for birth and death.
		SetBooleanValue("InformantWitness", True, "06", True, True)
		SetStringValue("InformantRole", "Informant", "06", True, True)

		'5. Index

		SetBooleanValue("ShortTitle", False, "06", True, True)
		SetStringValue("Method1ShortTitleTemplate", "{SOURCETYPE} {PLACE} ({ADDR}) {DATE} {KEYPERSON}", "06", True, True)
		SetStringValue("Method2ShortTitleTemplate", "{SOURCETYPE}s {PLACE}", "06", True, True)

		SetStringValue("Assessment", "", "06", True, True)
		SetBooleanValue("Method2TemplateSourcesCitationFieldsOnly", True, "06", True, True)
		' PlaceAddressAutoPopulate is written only by the birth and death methods.
		SetBooleanValue("PlaceAddressAutoPopulate", True, "06", True, True)

		SetBooleanValue("ShowIndexField", True, "06", True, True)

		'6 Custom code

		'Type

		SetStringValue("DefaultType", "Birth Certificate", "06", True, True)
		SetBooleanValue("TypeRetain", False, "06", True, True)

		' ShowTypeList is False for birth even though TypeListName is still set, so the list name
		' is stored whether or not the list is shown.
		SetBooleanValue("ShowTypeList", False, "06", True, True)
		SetStringValue("TypeListName", "Birth Subtype", "06", True, True)

		SetBooleanValue("OccupationList", True, "06", True, True)
		SetStringValue("OccupationListName", "Occupation", "06", True, True)

		SetBooleanValue("Method1DisplaySourceNote", True, "06", True, True)

	End Sub

	''' <summary>
	''' Writes the marriage defaults under code "03". Its title templates add " &amp; {SPOUSE}" and
	''' its Method2 templates add an address. It adds retain keys for marriage type, religion and
	''' marital status, plus the father and mother default selections. It omits RetainParents and
	''' ChristeningNotBaptism, and it is the only method with SuggestOccupation False.
	''' </summary>
	Public Sub SetMarriageDefaultValues()

		'0. Set Up

		SetStringValue("ImagePath", "", "03", True, False)

		SetBooleanValue("ImageRenameSet", False, "03", True, True)
		SetBooleanValue("ImageRename", False, "03", True, True)
		SetIntegerValue("ImageTitleOption", -1, "03", True, True)
		SetIntegerValue("ImageTitleOptionPaste", -1, "03", True, True)
		SetIntegerValue("ImageRenamePaste", -1, "03", True, True)

		SetStringValue("CopyToImagePath", "", "03", True, False)

		SetStringValue("FlagName", "", "03", True, True)
		SetStringValue("FlagTag", "", "03", True, True)

		SetStringValue("SourceConvertAutoTemplate", "", "03", True, True)

		SetIntegerValue("AssociatedIndividualDefault", 0, "03", True, True)
		' Four entries, for the words Marriage and Wedding, each under TEXT and TYPE.
		SetStringValue("SourceFilter", "TEXT:Marriage;TYPE:Marriage;TEXT:Wedding;TYPE:Wedding", "03", True, True)

		'1. Add Source Details

		'1a - Source Title
		SetIntegerValue("Method", ESourceTitleMethod.eMethodTemplate, "03", True, True)

		' Both key-person and spouse placeholders appear here and in the image template below,
		' joined by a literal " & ".
		SetStringValue("Method1TitleTemplate", "{SOURCETYPE} {PLACE} ({ADDR}) {DATE} {KEYPERSON} & {SPOUSE}", "03", True, True)
		SetStringValue("ImageTemplate", "{SOURCETYPE} {PLACE} ({ADDR}) {DATE} {KEYPERSON} & {SPOUSE} ({IMAGEINFO})", "03", True, True)
		SetBooleanValue("Method1ReferenceInPublicationInformation", True, "03", True, True)
		SetBooleanValue("Method1ReferenceInWhereInSource", False, "03", True, True)
		SetBooleanValue("Method1AddSourceData", False, "03", True, True)

		SetIntegerValue("Method2AddImages", ESourceImage.eAddImages, "03", True, True)
		SetBooleanValue("Method2AddImagesJustMainFact", True, "03", True, True)
		' The Method2 title uses {ADDRESS}, not the {ADDR} placeholder used by the Method1
		' templates; keep the spelling the template reader expects.
		SetStringValue("Method2TitleTemplate", "{SOURCETYPE}s {PLACE} ({ADDRESS})", "03", True, True)

		SetBooleanValue("Method2SharedNote", True, "03", True, True)

		SetStringValue("SourceType", "{SOURCETYPE}", "03", True, True)

		'1b - Citation
		SetIntegerValue("CitationEntryDate", 0, "03", True, True)
		SetStringValue("CertaintyAssessment", "", "03", True, True)
		' False here and True in every other method, so marriage records start without occupation
		' suggestions.
		SetBooleanValue("SuggestOccupation", False, "03", True, True)
		SetBooleanValue("OccupationResidenceRecordAge", False, "03", True, True)
		SetBooleanValue("OccupationRecordPlace", True, "03", True, True)

		SetBooleanValue("BirthEvents", True, "03", True, True)
		' BirthEventsAlwaysOffer is written by the marriage, death and burial methods but not by
		' baptism or birth.
		SetBooleanValue("BirthEventsAlwaysOffer", False, "03", True, True)

		SetBooleanValue("BirthExistingCitation", False, "03", True, True)

		SetBooleanValue("BirthExistingCitation", False, "03", True, True)
		SetBooleanValue("WarnIfNoSourceText", True, "03", True, True)
		SetBooleanValue("WarnIfNoImages", True, "03", True, True)
		SetBooleanValue("WarnIfNoRefID", True, "03", True, True)
		SetBooleanValue("WarnIfNoRepository", False, "03", True, True)

		'1c - Retain Form
		SetBooleanValue("RetainSource", True, "03", True, True)
		SetBooleanValue("RetainRepository", True, "03", True, True)
		SetBooleanValue("RetainPlace", True, "03", True, True)
		SetBooleanValue("RetainAddress", True, "03", True, True)
		SetBooleanValue("RetainDate", True, "03", True, True)
		SetBooleanValue("RetainRef ID", True, "03", True, True)
		SetBooleanValue("RetainOther Info", True, "03", True, True)
		SetBooleanValue("RetainMinister", True, "03", True, True)
		' These three extra retain keys exist only in the marriage defaults; their names also
		' contain spaces that lookups must match.
		SetBooleanValue("RetainMarriage Type", True, "03", True, True)
		SetBooleanValue("RetainReligion", True, "03", True, True)
		SetBooleanValue("RetainMarital Status", True, "03", True, True)
		SetBooleanValue("DisplayRetainForm", True, "03", True, True)

		' ReligionRecordingLocation takes the eAsSelected enum value in the marriage, death and
		' burial methods only.
		SetIntegerValue("ReligionRecordingLocation", ESourceReligionLocation.eAsSelected, "03", True, True)

		' Father starts selected and mother does not; only the marriage method writes these two
		' keys.
		SetBooleanValue("DefaultSelectFather", True, "03", True, True)
		SetBooleanValue("DefaultSelectMother", False, "03", True, True)

		'2. Media
		SetStringValue("ImageKeywords", "-", "03", True, True)

		'3. Events
		SetBooleanValue("DeathEvents", True, "03", True, True)
		SetBooleanValue("DeceasedBlankDate", True, "03", True, True)
		SetBooleanValue("DeathExistingCitation", False, "03", True, True)

		'4. Master Individual Record
		SetBooleanValue("AutoTextUseMarriedName", False, "03", True, True)

		'5 Index
		SetBooleanValue("ShortTitle", False, "03", True, True)
		' The short templates copy the full marriage title templates, spouse and address included.
		SetStringValue("Method1ShortTitleTemplate", "{SOURCETYPE} {PLACE} ({ADDR}) {DATE} {KEYPERSON} & {SPOUSE}", "03", True, True)
		SetStringValue("Method2ShortTitleTemplate", "{SOURCETYPE}s {PLACE} ({ADDRESS})", "03", True, True)

		SetStringValue("Assessment", "", "03", True, True)
		SetBooleanValue("Method2TemplateSourcesCitationFieldsOnly", True, "03", True, True)
		SetBooleanValue("ShowIndexField", True, "03", True, True)

		'6 Custom code

		'Type
		SetStringValue("DefaultType", "Parish Register", "03", True, True)
		SetBooleanValue("TypeRetain", False, "03", True, True)

		' Marriage is a parish-register type, so its subtype list is shown by default.
		SetBooleanValue("ShowTypeList", True, "03", True, True)
		SetStringValue("TypeListName", "Marriage Subtype", "03", True, True)

		SetBooleanValue("OccupationList", True, "03", True, True)
		SetStringValue("OccupationListName", "Occupation", "03", True, True)

		SetBooleanValue("Method1DisplaySourceNote", True, "03", True, True)

	End Sub

	''' <summary>
	''' Writes the death defaults under code "04". It adds SuggestOccupationOthers and
	''' WarnIfNoRegistrationDate to the citation group. It sets AutoTextUseMarriedName True, writes
	''' the informant keys and PlaceAddressAutoPopulate, and uses a shorter Method1 short-title
	''' template.
	''' </summary>
	Public Sub SetDeathDefaultValues()

		'0. Set Up

		SetStringValue("ImagePath", "", "04", True, False)

		SetBooleanValue("ImageRenameSet", False, "04", True, True)
		SetBooleanValue("ImageRename", False, "04", True, True)
		SetIntegerValue("ImageTitleOption", -1, "04", True, True)
		SetIntegerValue("ImageTitleOptionPaste", -1, "04", True, True)
		SetIntegerValue("ImageRenamePaste", -1, "04", True, True)

		SetStringValue("CopyToImagePath", "", "04", True, False)

		SetStringValue("FlagName", "", "04", True, True)
		SetStringValue("FlagTag", "", "04", True, True)

		SetStringValue("SourceConvertAutoTemplate", "", "04", True, True)

		SetIntegerValue("AssociatedIndividualDefault", 0, "04", True, True)
		' Two entries: Death under TEXT and under TYPE.
		SetStringValue("SourceFilter", "TEXT:Death;TYPE:Death", "04", True, True)

		'1. Source Details

		'1a - Source Title
		SetIntegerValue("Method", ESourceTitleMethod.eMethodTemplate, "04", True, True)

		SetStringValue("Method1TitleTemplate", "{SOURCETYPE} {PLACE} ({ADDR}) {DATE} {KEYPERSON}", "04", True, True)
		SetStringValue("ImageTemplate", "{SOURCETYPE} {PLACE} ({ADDR}) {DATE} {KEYPERSON} ({IMAGEINFO})", "04", True, True)
		SetBooleanValue("Method1ReferenceInPublicationInformation", True, "04", True, True)
		SetBooleanValue("Method1ReferenceInWhereInSource", False, "04", True, True)
		SetBooleanValue("Method1AddSourceData", False, "04", True, True)

		SetIntegerValue("Method2AddImages", ESourceImage.eAddImages, "04", True, True)
		SetBooleanValue("Method2AddImagesJustMainFact", True, "04", True, True)
		SetStringValue("Method2TitleTemplate", "{SOURCETYPE}s {PLACE}", "04", True, True)

		SetBooleanValue("Method2SharedNote", True, "04", True, True)

		SetStringValue("SourceType", "{SOURCETYPE}", "04", True, True)

		'1b - Citation
		SetIntegerValue("CitationEntryDate", 0, "04", True, True)
		SetStringValue("CertaintyAssessment", "", "04", True, True)
		SetBooleanValue("SuggestOccupation", True, "04", True, True)
		' SuggestOccupationOthers is written only for death and burial, and it starts False in
		' both.
		SetBooleanValue("SuggestOccupationOthers", False, "04", True, True)
		SetBooleanValue("OccupationResidenceRecordAge", False, "04", True, True)
		SetBooleanValue("OccupationRecordPlace", True, "04", True, True)
		SetBooleanValue("ChristeningNotBaptism", False, "04", True, True)

		SetBooleanValue("BirthEvents", True, "04", True, True)
		SetBooleanValue("BirthExistingCitation", False, "04", True, True)
		SetBooleanValue("BirthEventsAlwaysOffer", False, "04", True, True)

		SetBooleanValue("WarnIfNoSourceText", True, "04", True, True)
		SetBooleanValue("WarnIfNoImages", True, "04", True, True)
		SetBooleanValue("WarnIfNoRefID", True, "04", True, True)
		SetBooleanValue("WarnIfNoRepository", False, "04", True, True)
		' The death method keeps this warning with the other citation warnings; the birth method
		' writes the same key in its master-record group.
		SetBooleanValue("WarnIfNoRegistrationDate", True, "04", True, True)

		'1c - Retain Form
		SetBooleanValue("RetainSource", True, "04", True, True)
		SetBooleanValue("RetainRepository", True, "04", True, True)
		SetBooleanValue("RetainPlace", True, "04", True, True)
		SetBooleanValue("RetainAddress", True, "04", True, True)
		SetBooleanValue("RetainDate", True, "04", True, True)
		SetBooleanValue("RetainParents", True, "04", True, True)
		SetBooleanValue("RetainRef ID", True, "04", True, True)
		SetBooleanValue("RetainOther Info", True, "04", True, True)
		SetBooleanValue("RetainMinister", True, "04", True, True)
		SetBooleanValue("DisplayRetainForm", True, "04", True, True)

		'2. Media
		SetStringValue("ImageKeywords", "-", "04", True, True)

		'3. Events
		SetBooleanValue("DeathEvents", True, "04", True, True)
		SetBooleanValue("DeceasedBlankDate", True, "04", True, True)
		SetBooleanValue("DeathExistingCitation", False, "04", True, True)

		'4. Master Individual Record
		SetBooleanValue("AutoTextUseMarriedName", True, "04", True, True)

		' Death and burial both place ReligionRecordingLocation in the master-record group,
		' starting at eAsSelected.
		SetIntegerValue("ReligionRecordingLocation", ESourceReligionLocation.eAsSelected, "04", True, True)

		' The same informant settings as the birth method: the flag True and the role text
		' "Informant".
		SetBooleanValue("InformantWitness", True, "04", True, True)
		SetStringValue("InformantRole", "Informant", "04", True, True)

		'5 Index
		SetBooleanValue("ShortTitle", False, "04", True, True)
		' This short template drops {PLACE} and ({ADDR}). For example, the full title's five parts
		' reduce to {SOURCETYPE} {DATE} {KEYPERSON}, the only case where a short template is not a
		' copy of its full template.
		SetStringValue("Method1ShortTitleTemplate", "{SOURCETYPE} {DATE} {KEYPERSON}", "04", True, True)
		SetStringValue("Method2ShortTitleTemplate", "{SOURCETYPE}s {PLACE}", "04", True, True)

		SetStringValue("Assessment", "", "04", True, True)
		SetBooleanValue("Method2TemplateSourcesCitationFieldsOnly", True, "04", True, True)
		' As in the birth method, PlaceAddressAutoPopulate starts True.
		SetBooleanValue("PlaceAddressAutoPopulate", True, "04", True, True)

		SetBooleanValue("ShowIndexField", True, "04", True, True)

		'6 Custom code
		'Type
		SetStringValue("DefaultType", "Death Certificate", "04", True, True)
		' The death certificate type is not retained, and the list below is hidden, as for birth.
		SetBooleanValue("TypeRetain", False, "04", True, True)

		SetBooleanValue("ShowTypeList", False, "04", True, True)
		' The list name "Death Subtype" is stored even though ShowTypeList above is False.
		SetStringValue("TypeListName", "Death Subtype", "04", True, True)

		SetBooleanValue("OccupationList", True, "04", True, True)
		SetStringValue("OccupationListName", "Occupation", "04", True, True)

		SetBooleanValue("Method1DisplaySourceNote", True, "04", True, True)

	End Sub

	''' <summary>
	''' Writes the burial defaults under code "05". It is the only method that writes
	''' RecordAgeInBurial, DeathDateDays, DeathDateMonthOnly and DeathDatesBefore. It shares
	''' EstimateDOBFromBaptism with the baptism method, and it shares SuggestOccupationOthers and
	''' AutoTextUseMarriedName True with the death method.
	''' </summary>
	Public Sub SetBurialDefaultValues()

		'0. Set Up

		SetStringValue("ImagePath", "", "05", True, False)

		SetBooleanValue("ImageRenameSet", False, "05", True, True)
		SetBooleanValue("ImageRename", False, "05", True, True)
		SetIntegerValue("ImageTitleOption", -1, "05", True, True)
		SetIntegerValue("ImageTitleOptionPaste", -1, "05", True, True)
		SetIntegerValue("ImageRenamePaste", -1, "05", True, True)

		SetStringValue("CopyToImagePath", "", "05", True, False)

		SetStringValue("FlagName", "", "05", True, True)
		SetStringValue("FlagTag", "", "05", True, True)

		SetStringValue("SourceConvertAutoTemplate", "", "05", True, True)

		SetIntegerValue("AssociatedIndividualDefault", 0, "05", True, True)
		' Six entries, for the words Burial, Cremation and Funeral, each under TEXT and under
		' TYPE.
		SetStringValue("SourceFilter", "TEXT:Burial;TYPE:Burial;TEXT:Cremation;TYPE:Cremation;TEXT:Funeral;TYPE:Funeral", "05", True, True)

		'1. Source Details

		'1a - Source Title
		SetIntegerValue("Method", ESourceTitleMethod.eMethodTemplate, "05", True, True)

		SetStringValue("Method1TitleTemplate", "{SOURCETYPE} {PLACE} ({ADDR}) {DATE} {KEYPERSON}", "05", True, True)
		SetStringValue("ImageTemplate", "{SOURCETYPE} {PLACE} ({ADDR}) {DATE} {KEYPERSON} ({IMAGEINFO})", "05", True, True)
		SetBooleanValue("Method1ReferenceInPublicationInformation", True, "05", True, True)
		SetBooleanValue("Method1ReferenceInWhereInSource", False, "05", True, True)
		SetBooleanValue("Method1AddSourceData", False, "05", True, True)

		SetIntegerValue("Method2AddImages", ESourceImage.eAddImages, "05", True, True)
		SetBooleanValue("Method2AddImagesJustMainFact", True, "05", True, True)
		SetStringValue("Method2TitleTemplate", "{SOURCETYPE}s {PLACE}", "05", True, True)

		SetBooleanValue("Method2SharedNote", True, "05", True, True)

		SetStringValue("SourceType", "{SOURCETYPE}", "05", True, True)

		'1b - Citation
		SetIntegerValue("CitationEntryDate", 0, "05", True, True)
		SetStringValue("CertaintyAssessment", "", "05", True, True)
		SetBooleanValue("SuggestOccupation", True, "05", True, True)
		' Starts False, matching the death method, which is the only other method to write this
		' key.
		SetBooleanValue("SuggestOccupationOthers", False, "05", True, True)
		SetBooleanValue("OccupationResidenceRecordAge", False, "05", True, True)
		SetBooleanValue("OccupationRecordPlace", True, "05", True, True)
		SetBooleanValue("ChristeningNotBaptism", False, "05", True, True)

		SetBooleanValue("BirthEvents", True, "05", True, True)
		' Same "1m" string as in the baptism method.
		SetStringValue("EstimateDOBFromBaptism", "1m", "05", True, True)
		SetBooleanValue("BirthExistingCitation", False, "05", True, True)

		' BirthEventsAlwaysOffer starts False here, as in the marriage and death methods.
		SetBooleanValue("BirthEventsAlwaysOffer", False, "05", True, True)

		SetBooleanValue("WarnIfNoSourceText", True, "05", True, True)
		SetBooleanValue("WarnIfNoImages", True, "05", True, True)
		SetBooleanValue("WarnIfNoRefID", True, "05", True, True)
		SetBooleanValue("WarnIfNoRepository", False, "05", True, True)


		'1c - Retain Form
		SetBooleanValue("RetainSource", True, "05", True, True)
		SetBooleanValue("RetainRepository", True, "05", True, True)
		SetBooleanValue("RetainPlace", True, "05", True, True)
		SetBooleanValue("RetainAddress", True, "05", True, True)
		SetBooleanValue("RetainDate", True, "05", True, True)
		SetBooleanValue("RetainParents", True, "05", True, True)
		SetBooleanValue("RetainRef ID", True, "05", True, True)
		SetBooleanValue("RetainOther Info", True, "05", True, True)
		SetBooleanValue("RetainMinister", True, "05", True, True)
		SetBooleanValue("DisplayRetainForm", True, "05", True, True)

		'2. Media
		SetStringValue("ImageKeywords", "-", "05", True, True)

		'3. Events
		SetBooleanValue("DeathEvents", True, "05", True, True)
		SetBooleanValue("DeceasedBlankDate", True, "05", True, True)
		SetBooleanValue("DeathExistingCitation", False, "05", True, True)

		'4. Master Individual Record
		SetBooleanValue("RecordAgeInBurial", True, "05", True, True)
		' AutoTextUseMarriedName is True for death and burial and False for baptism, birth and
		' marriage.
		SetBooleanValue("AutoTextUseMarriedName", True, "05", True, True)

		' DeathDateDays is the only integer default other than -1 or 0 in this file, stored as 3.
		SetIntegerValue("DeathDateDays", 3, "05", True, True)

		' Both death-date flags start False and are written only in the burial method.
		SetBooleanValue("DeathDateMonthOnly", False, "05", True, True)
		SetBooleanValue("DeathDatesBefore", False, "05", True, True)
		' The same eAsSelected starting value as in the marriage and death methods.
		SetIntegerValue("ReligionRecordingLocation", ESourceReligionLocation.eAsSelected, "05", True, True)

		'5. Index
		SetBooleanValue("ShortTitle", False, "05", True, True)
		SetStringValue("Method1ShortTitleTemplate", "{SOURCETYPE} {PLACE} ({ADDR}) {DATE} {KEYPERSON}", "05", True, True)
		SetStringValue("Method2ShortTitleTemplate", "{SOURCETYPE}s {PLACE}", "05", True, True)

		SetStringValue("Assessment", "", "05", True, True)
		SetBooleanValue("Method2TemplateSourcesCitationFieldsOnly", True, "05", True, True)

		' ShowIndexField starts True in all five methods.
		SetBooleanValue("ShowIndexField", True, "05", True, True)

		'6 Custom code
		'Type
		SetStringValue("DefaultType", "Parish Register", "05", True, True)
		SetBooleanValue("TypeRetain", False, "05", True, True)

		' Burial uses "Parish Register" as its default type, so its subtype list is shown, as for
		' baptism and marriage.
		SetBooleanValue("ShowTypeList", True, "05", True, True)
		SetStringValue("TypeListName", "Burial Subtype", "05", True, True)

		SetBooleanValue("OccupationList", True, "05", True, True)
		SetStringValue("OccupationListName", "Occupation", "05", True, True)

		' As in every other method, the final key written is Method1DisplaySourceNote, set True.
		SetBooleanValue("Method1DisplaySourceNote", True, "05", True, True)

	End Sub

#End Region

End Class
