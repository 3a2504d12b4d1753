-- SQL Server stand-in: catalog MyPCBQuote (sql.quotes.example, sql.quoteserver.example, sql.dbhost.example,
-- dbserver1.example), in SQLite. The columns are those the plug-in's statements use (EZPCBQuote.VendorsAndRuleSets.vb, EZQJob.vb,
-- UnlockJob.vb, PrepareRequestForQuote.SendRequest.vb, RequestQuoteFromFavoritePCBManufacturers.vb,
-- EditMyFavoritePCBManufacturers.vb). The declared types give the types the stand-in sends back: INT, BIT,
-- NVARCHAR, VARBINARY. Bit columns hold 1 and 0; the stand-in turns the T-SQL literals 'True'/'False' into those.
CREATE TABLE Vendors (
    ID INT PRIMARY KEY,
    Name NVARCHAR NOT NULL,
    IsElite BIT NOT NULL,
    IsEZPCBQuoteManufacturer BIT NOT NULL,
    IsReleased BIT NOT NULL,
    IsBeta BIT NOT NULL,
    IsActive BIT NOT NULL,
    IsClassic BIT NOT NULL,
    Logo VARBINARY,
    QuoteContact NVARCHAR,
    QuoteEmailAddress NVARCHAR
);
-- strXML is the rule set's plain XML (<DFMRuleSet>); the plug-in encrypts it into <Vendor>\<RuleSetName>.xmz.
CREATE TABLE VendorRuleSets (
    VendorID INT NOT NULL,
    RuleSetName NVARCHAR NOT NULL,
    strXML NVARCHAR NOT NULL,
    IsEZQMFG BIT NOT NULL,
    InUse BIT NOT NULL,
    PRIMARY KEY (VendorID, RuleSetName)
);
CREATE TABLE Jobs (
    JobNumber INT PRIMARY KEY,
    Password NVARCHAR,
    IsEligibleToUnlock BIT,
    SymKey NVARCHAR,
    SymIV NVARCHAR,
    SymKeyLen INT,
    SymIVLen INT
);

-- The vendors the plug-in keeps at startup (300, 790, 820, 850; EZPCBQuote.VendorsAndRuleSets.vb), the beta vendor of the beta
-- Welcome screen, and two classic manufacturers for the favourites lists. No logos: the forms show NotSet.png.
INSERT INTO Vendors (ID, Name, IsElite, IsEZPCBQuoteManufacturer, IsReleased, IsBeta, IsActive, IsClassic, Logo, QuoteContact, QuoteEmailAddress) VALUES
    (300, 'LeitOn GmbH', 1, 1, 1, 0, 1, 0, NULL, 'Anna Keller', 'quotes@leiton.example'),
    (790, 'RalneRio', 1, 1, 1, 0, 1, 0, NULL, 'Li Wei', 'quotes@ralnerio.example'),
    (820, 'Advanced Circuits', 1, 1, 1, 0, 1, 0, NULL, 'Sam Porter', 'quotes@advancedcircuits.example'),
    (850, 'RB Design', 1, 1, 1, 0, 1, 0, NULL, 'Robin Baker', 'quotes@rbdesign.example'),
    (870, 'TouchPad', 0, 1, 0, 1, 1, 0, NULL, 'Tom Pike', 'quotes@touchpad.example'),
    (910, 'Example Boards Ltd', 0, 0, 1, 0, 1, 1, NULL, 'Eve Miller', 'quotes@exampleboards.example'),
    (920, 'Contoso Boards Ltd', 0, 0, 1, 0, 1, 1, NULL, 'Carl Olsen', 'quotes@contosoboards.example');

-- Placeholder rule sets, one per vendor, until the rule-set data is loaded: start the stand-in with
-- --rulesets DIR, DIR holding <Vendor name>/<Rule set name>.xml, to put the real ones in their place.
INSERT INTO VendorRuleSets (VendorID, RuleSetName, strXML, IsEZQMFG, InUse) VALUES
    (300, 'Standard',
     '<DFMRuleSet><DFMHeader><DFMRuleSetVersion>2</DFMRuleSetVersion><DFMRuleSetCultureName>de-DE</DFMRuleSetCultureName><PCBVendorName>LeitOn GmbH</PCBVendorName><PCBVendorID>300</PCBVendorID><DFMRuleSetName>Standard</DFMRuleSetName><MinimumDLLVersion>1.0.0.0</MinimumDLLVersion><IsEZQMFG>True</IsEZQMFG></DFMHeader><DFMRules /></DFMRuleSet>',
     1, 1),
    (790, 'Standard',
     '<DFMRuleSet><DFMHeader><DFMRuleSetVersion>2</DFMRuleSetVersion><DFMRuleSetCultureName>en-US</DFMRuleSetCultureName><PCBVendorName>RalneRio</PCBVendorName><PCBVendorID>790</PCBVendorID><DFMRuleSetName>Standard</DFMRuleSetName><MinimumDLLVersion>1.0.0.0</MinimumDLLVersion><IsEZQMFG>True</IsEZQMFG></DFMHeader><DFMRules /></DFMRuleSet>',
     1, 1),
    (820, 'Standard',
     '<DFMRuleSet><DFMHeader><DFMRuleSetVersion>2</DFMRuleSetVersion><DFMRuleSetCultureName>en-US</DFMRuleSetCultureName><PCBVendorName>Advanced Circuits</PCBVendorName><PCBVendorID>820</PCBVendorID><DFMRuleSetName>Standard</DFMRuleSetName><MinimumDLLVersion>1.0.0.0</MinimumDLLVersion><IsEZQMFG>True</IsEZQMFG></DFMHeader><DFMRules /></DFMRuleSet>',
     1, 1),
    (850, 'Standard',
     '<DFMRuleSet><DFMHeader><DFMRuleSetVersion>2</DFMRuleSetVersion><DFMRuleSetCultureName>en-US</DFMRuleSetCultureName><PCBVendorName>RB Design</PCBVendorName><PCBVendorID>850</PCBVendorID><DFMRuleSetName>Standard</DFMRuleSetName><MinimumDLLVersion>1.0.0.0</MinimumDLLVersion><IsEZQMFG>True</IsEZQMFG></DFMHeader><DFMRules /></DFMRuleSet>',
     1, 1),
    (870, 'Standard',
     '<DFMRuleSet><DFMHeader><DFMRuleSetVersion>2</DFMRuleSetVersion><DFMRuleSetCultureName>en-US</DFMRuleSetCultureName><PCBVendorName>TouchPad</PCBVendorName><PCBVendorID>870</PCBVendorID><DFMRuleSetName>Standard</DFMRuleSetName><MinimumDLLVersion>1.0.0.0</MinimumDLLVersion><IsEZQMFG>True</IsEZQMFG></DFMHeader><DFMRules /></DFMRuleSet>',
     1, 1);
