''' <summary>
''' Holds the lookup tables and formulas for a character planner: attribute and skill point costs,
''' per-level caps, improvement points (IP) per level, hit and nano points, and item requirement
''' checks. The tables are indexed by breed, profession, attribute, skill and title level, and the
''' calc functions read them by those indices. recalcIP ties them together: it starts from the IP a
''' level grants, clamps every attribute and then every skill improvement to its cap, and subtracts
''' each one's cumulative cost. It then writes the remainder and derived values back to the shared
''' attrCA, skillsCA, hpCA and npCA objects and the main form. Attributes must be processed before
''' skills because skill caps and trickle-down depend on the attribute values just updated.
''' </summary>
Module modSkills
    ''' <summary>
    ''' Cost multiplier per skill point, read as skillCosts(skillID, profID). Each row is a skill in
    ''' skillNames order and each column a profession in profNames order. calcLevelCap turns a cost
    ''' into a costToRate row with cost * 10 - 10, so every entry must be a tenth between 1 and 5;
    ''' for example 1.2 selects row 2.
    ''' </summary>
    Private skillCosts As Double(,) = {{1.2, 2.4, 2.4, 2, 1, 2.4, 1.8, 1.2, 1.5, 2.4, 2.4, 2.6, 1.1, 2}, _
                                       {1.6, 1.2, 1.4, 1, 2, 1.8, 1.6, 2.2, 1.6, 1, 1, 2.5, 2, 1.2}, _
                                       {2.8, 1.6, 2.8, 2, 1.6, 2.8, 2.8, 3, 1, 2.8, 2.8, 1.6, 2, 2}, _
                                       {2.4, 2.8, 3.2, 2.8, 1, 2.4, 1.8, 2, 1.2, 2.8, 2.8, 4, 2, 2}, _
                                       {4, 1.6, 3, 4, 4, 4, 4, 1.3, 1.2, 2.5, 2.5, 1, 4, 4}, _
                                       {3.2, 3, 3.2, 3.2, 1.2, 3.2, 2.4, 1, 1, 3.2, 2.4, 1.4, 2.4, 3.2}, _
                                       {1, 3, 2, 2, 1.5, 2, 2, 1.8, 1.6, 2, 2, 1.6, 1.5, 1.4}, _
                                       {1, 1.6, 2, 2, 2, 2, 2, 1.8, 1.4, 2, 2, 1.4, 1.5, 1.5}, _
                                       {1.5, 1.6, 3.2, 2.4, 1, 2.4, 2.5, 3.2, 2.5, 2.6, 4, 4, 2.5, 1.8}, _
                                       {1, 2, 4, 2.4, 1, 3.2, 2, 3.2, 2, 4, 4, 4, 2, 3.2}, _
                                       {1.5, 2.5, 4, 2.4, 1, 3.2, 2.5, 3.2, 2, 3.2, 4, 1, 2.5, 2.5}, _
                                       {1.5, 2.5, 4, 3.2, 1.4, 3.2, 3.2, 3.2, 2, 4, 3.2, 4, 2.5, 2.5}, _
                                       {1.5, 2.5, 4, 3.2, 1, 3.2, 2.5, 1, 2, 2.5, 2.5, 4, 2.5, 2.5}, _
                                       {1.5, 3.2, 4, 3.2, 1.8, 4, 3.2, 3.2, 3, 4, 3.2, 4, 2.2, 2.5}, _
                                       {1.5, 1.6, 3.2, 2.4, 1.4, 4, 2.4, 1, 1.5, 4, 3.2, 1.4, 2.5, 2.5}, _
                                       {1.5, 1, 2.4, 3.2, 2, 4, 3.9, 4, 3, 4, 3.2, 1, 3, 4}, _
                                       {1.4, 2.5, 4, 3.2, 1, 4, 2.5, 3.2, 2.5, 4, 4, 1, 2, 3.2}, _
                                       {2, 2.5, 4, 2.4, 1.5, 4, 2.5, 1, 2, 4, 3.2, 1.4, 2.4, 3}, _
                                       {1.6, 1.2, 3.2, 3.2, 1.6, 3.2, 2.5, 4, 1, 3.2, 2.4, 1.6, 1.6, 2.4}, _
                                       {1.6, 1.6, 4, 3.2, 2.5, 2, 2.2, 4, 2.4, 4, 2.4, 4, 1.6, 2.4}, _
                                       {3, 3, 4, 4, 2.5, 2, 2.5, 4, 4, 4, 4, 4, 1, 4}, _
                                       {1.8, 2, 4, 4, 4, 4, 2.4, 4, 1, 2.5, 4, 4, 2.4, 4}, _
                                       {1, 1.8, 1.6, 1.6, 3, 1.5, 1.6, 4, 3.5, 2.4, 1.6, 4, 1, 2}, _
                                       {1.6, 3, 4, 4, 3.5, 3, 2.8, 4, 4, 4, 4.5, 4, 1, 4}, _
                                       {2.5, 2.5, 3.2, 3.2, 2.5, 3.2, 1, 4, 3, 3.2, 3.2, 4, 1.5, 2.4}, _
                                       {2.4, 3.2, 3.2, 2.4, 2.5, 3.2, 1.8, 4, 4, 4, 3, 4, 1.5, 1.5}, _
                                       {1.7, 1.3, 4, 4, 4, 4, 2, 4, 4, 4, 4, 4, 2, 2.8}, _
                                       {2.4, 2.5, 4, 4, 4, 3, 2.5, 4, 4, 4, 4, 4, 1, 3}, _
                                       {1, 3.2, 4, 2.4, 3.5, 3.2, 1.6, 4, 3.2, 4, 4, 4, 1, 2.5}, _
                                       {2.2, 1.1, 4, 3.2, 3.5, 4, 2.5, 4, 3, 4, 3.2, 4, 1.8, 2.5}, _
                                       {1.8, 3.2, 4, 3, 3, 3, 1.5, 4, 4, 4, 4, 4, 1.5, 3.5}, _
                                       {2.4, 4, 4, 4, 3, 3, 2.2, 4, 4, 4, 5, 4, 1.5, 3.5}, _
                                       {1.6, 2, 4, 4, 2, 3.5, 2, 4, 1, 2.5, 4, 4, 2, 4}, _
                                       {1.5, 1.8, 4, 4, 4, 4, 2, 4, 4, 2.5, 4, 4, 2, 2.5}, _
                                       {1.8, 1.6, 4, 3.2, 1, 3.2, 2.5, 1, 2, 3, 3.5, 1, 2.4, 3.2}, _
                                       {2, 1.6, 3.2, 3.2, 3, 3.2, 1.6, 3.8, 2.4, 4, 3, 4, 1, 2.5}, _
                                       {1.6, 1.6, 2, 2, 1.6, 3, 2.4, 3.8, 1, 3.2, 3.2, 3.4, 2.4, 3.2}, _
                                       {2, 1.6, 1, 1, 2.4, 1.6, 2.4, 3.2, 2.5, 1, 1, 2.8, 4, 1.5}, _
                                       {1.6, 2.1, 2.4, 2.4, 2, 2.5, 1, 1.6, 1, 1.6, 2.4, 2.4, 1.5, 1.9}, _
                                       {1.8, 2.4, 2.4, 3.2, 1.5, 4, 1.6, 1.4, 1, 1.6, 3.2, 1, 2, 1.9}, _
                                       {1.6, 1.6, 2.4, 2.4, 2, 2.2, 1, 1.6, 1, 2.4, 2.4, 1.2, 1.8, 1.9}, _
                                       {2.4, 1.6, 1.6, 1.2, 2.2, 1.5, 1.6, 1.8, 1.6, 1.6, 1, 1.5, 2.2, 1.6}, _
                                       {1, 1.6, 2.4, 2.4, 2.4, 2, 1, 2, 1, 2.4, 2.4, 1, 2, 1.9}, _
                                       {1.2, 1.5, 1.8, 2, 2, 1, 1.5, 3.2, 2.4, 2, 2, 3.2, 2, 1.2}, _
                                       {1.6, 2, 2.4, 1.6, 1.8, 1, 1.5, 3.2, 3.2, 2, 1.6, 3.2, 2.4, 1}, _
                                       {1.6, 2, 2.4, 1.6, 3.2, 1, 1.5, 3.2, 3.2, 2.4, 1.6, 1.4, 2.4, 1.2}, _
                                       {1.6, 4, 2.5, 1.5, 1.5, 1, 1.3, 2, 2.4, 2.5, 3.2, 3.2, 1.5, 1}, _
                                       {2.4, 1.6, 2.4, 1, 1.6, 1.5, 1.5, 3.2, 2.4, 2, 2.4, 1.8, 2, 1}, _
                                       {4, 2.4, 1.6, 1.6, 2.4, 1.2, 2, 3.2, 2.4, 1, 1, 4, 2, 1.4}, _
                                       {1.6, 1.6, 1, 1, 1.6, 1.3, 1, 2.4, 2, 1, 1, 2.4, 2, 1.5}, _
                                       {1.6, 1, 1, 2.3, 1, 2.4, 1.5, 1, 1.6, 1.6, 2.4, 2.4, 1.5, 1}, _
                                       {1.6, 1.5, 2.4, 2, 1, 1.2, 2, 3.2, 2.4, 2, 2, 3.2, 2.4, 1.3}, _
                                       {1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1}, _
                                       {1.8, 1.2, 1.6, 1, 2.5, 1, 2.4, 3.2, 2, 1, 1, 3.2, 2, 1.6}, _
                                       {1.5, 1.6, 1, 1, 2.5, 2.4, 3.2, 1.8, 1.6, 1, 1, 1.9, 2.4, 1.8}, _
                                       {1.8, 1.6, 1, 1.6, 2.5, 2.4, 2.4, 1.6, 2, 1.6, 1, 1.4, 2, 1.5}, _
                                       {1.8, 1.4, 1.6, 1.6, 2.5, 1, 2.5, 3.2, 2.4, 1, 1, 3.2, 2.5, 1.5}, _
                                       {1.8, 2.4, 1.6, 1.6, 2.5, 1, 3.2, 1.4, 1.6, 1, 1, 1.9, 3.2, 1.5}, _
                                       {1.6, 1.6, 1, 1.6, 2.5, 2.4, 2.4, 2.4, 1.6, 1.6, 1, 1.6, 2.4, 1.8}, _
                                       {1.2, 2, 2, 1, 1.6, 2, 1.2, 1.2, 1.6, 2, 2, 2.5, 2, 1.6}, _
                                       {1, 2, 2, 1, 2, 1.6, 1.2, 1.8, 2, 2, 2, 1.5, 2, 1.6}, _
                                       {1.7, 1, 2.4, 2.4, 2, 3.2, 1.5, 3.2, 1.5, 2.5, 2.5, 1, 2, 1.8}, _
                                       {2, 1.5, 2, 2, 2, 1.6, 1, 2.4, 2, 2.4, 2.5, 1.6, 2, 1.8}, _
                                       {1.6, 2, 2.4, 2.4, 2.4, 1.6, 1, 2.4, 2.5, 2.4, 2.4, 1.8, 2.4, 2.4}, _
                                       {1.6, 1, 1.6, 2.4, 2.4, 2.4, 1, 1.2, 1.6, 2.4, 2.4, 2.4, 2.4, 1.4}, _
                                       {1, 2.4, 2, 2.4, 1.6, 1.6, 1, 2.4, 3, 2.5, 2.4, 3.2, 1.6, 1.4}, _
                                       {1, 2.4, 2.4, 1.6, 1, 1.6, 1, 2.4, 2.5, 2.5, 2.4, 3.2, 1, 1.4}, _
                                       {1, 2.4, 2.4, 2.4, 1.6, 1.6, 1, 2.4, 2.5, 2.5, 2.4, 3.2, 1.6, 1.4}, _
                                       {1, 1.6, 2, 1.6, 1.6, 1.6, 2, 1.2, 2, 2, 1.6, 2.4, 1.6, 1.3}}

    ''' <summary>
    ''' Profession names; their order is the column order of skillCosts, profHP and profNP.
    ''' </summary>
    Public profNames As String() = {"Adventurer", "Agent", "Bureaucrat", "Doctor", "Enforcer", "Engineer", "Fixer", "Keeper", "Martial Artist", "Meta-Physicist", "Nano-Technician", "Shade", "Soldier", "Trader"}
    ''' <summary>
    ''' Skill names; a skill's position here is the skillID used as the row of skillCosts and
    ''' skillAbilities. recalcIP reads positions 0 and 1 as the inputs to calcHP and calcNP.
    ''' </summary>
    Public skillNames As String() = {"Body Dev", "Nano Pool", "Martial Arts", "Brawling", "Dimach", "Riposte", "Adventuring", "Swimming", _
                                     "1h Blunt", "1h Edged", "Piercing", "2h Blunt", "2h Edged", "Melee Energy", "Deflect", "Sneak Attack", _
                                     "Mult. Melee", "Fast Attack", "Sharp Obj", "Grenade", "Heavy Weapons", "Bow", "Pistol", "Assault Rif", _
                                     "MG/SMG", "Shotgun", "Rifle", "Ranged Energy", "Fling Shot", "Aimed Shot", "Burst", "Full Auto", _
                                     "Bow Spc Att", "Multi Ranged", "Melee Init", "Ranged Init", "Physical Init", "NanoC Init.", "Dodge-Rng", "Evade-ClsC", _
                                     "Duck-Exp", "Nano Resist", "Run Speed", "Mech Eng", "Elec Eng", "Quantum FT", "Weapon Smith", "Pharma Tech", _
                                     "Nano Program", "Comp Lit", "Psychology", "Chemistry", "Tutoring", "Mat Met", "Bio Met", "Psycho Modi", _
                                     "Mat Create", "Time & Space", "Sensory Imp", "First Aid", "Treatment", "Concealment", "Break & Entry", "Trap Disarm.", _
                                     "Perception", "Vehicle Air", "Vehicle Ground", "Vehicle Water", "Map Navigation"}
    ''' <summary>
    ''' Attribute names; positions match the attrID columns of the breed tables and skillAbilities.
    ''' </summary>
    Public attrNames As String() = {"Strength", "Agility", "Stamina", "Intelligence", "Sense", "Psychic"}
    ''' <summary>
    ''' Per-skill weights of the six attributes, in attrNames order. calcAbilityCap and
    ''' calcTrickleDown both take the weighted sum of attribute values using one row of this table.
    ''' </summary>
    Public skillAbilities As Double(,) = {{0, 0, 1, 0, 0, 0}, _
                                          {0, 0, 0.1, 0.1, 0.1, 0.7}, _
                                          {0.2, 0.5, 0, 0, 0, 0.3}, _
                                          {0.6, 0, 0.4, 0, 0, 0}, _
                                          {0, 0, 0, 0, 0.8, 0.2}, _
                                          {0, 0.5, 0, 0, 0.5, 0}, _
                                          {0.2, 0.5, 0.3, 0, 0, 0}, _
                                          {0.2, 0.2, 0.6, 0, 0, 0}, _
                                          {0.5, 0.1, 0.4, 0, 0, 0}, _
                                          {0.3, 0.4, 0.3, 0, 0, 0}, _
                                          {0.2, 0.5, 0.3, 0, 0, 0}, _
                                          {0.5, 0, 0.5, 0, 0, 0}, _
                                          {0.6, 0, 0.4, 0, 0, 0}, _
                                          {0, 0, 0.5, 0.5, 0, 0}, _
                                          {0.5, 0.2, 0, 0, 0.3, 0}, _
                                          {0, 0.5, 0, 0.3, 0.2, 0}, _
                                          {0.3, 0.6, 0.1, 0, 0, 0}, _
                                          {0, 0.6, 0, 0, 0.4, 0}, _
                                          {0.2, 0.6, 0, 0, 0.2, 0}, _
                                          {0, 0.4, 0, 0.2, 0.4, 0}, _
                                          {0.4, 0.6, 0, 0, 0, 0}, _
                                          {0.2, 0.4, 0, 0, 0.4, 0}, _
                                          {0, 0.6, 0, 0, 0.4, 0}, _
                                          {0.1, 0.3, 0.4, 0, 0.2, 0}, _
                                          {0.3, 0.3, 0.3, 0, 0.1, 0}, _
                                          {0.4, 0.6, 0, 0, 0, 0}, _
                                          {0, 0.6, 0, 0, 0.4, 0}, _
                                          {0, 0, 0, 0.2, 0.4, 0.4}, _
                                          {0, 1, 0, 0, 0, 0}, _
                                          {0, 0, 0, 0, 1, 0}, _
                                          {0.3, 0.5, 0.2, 0, 0, 0}, _
                                          {0.6, 0, 0.4, 0, 0, 0}, _
                                          {0.1, 0.5, 0, 0, 0.4, 0}, _
                                          {0, 0.6, 0, 0.4, 0, 0}, _
                                          {0, 0.1, 0, 0.1, 0.6, 0.2}, _
                                          {0, 0.1, 0, 0.1, 0.6, 0.2}, _
                                          {0, 0.1, 0, 0.1, 0.6, 0.2}, _
                                          {0, 0.4, 0, 0, 0.6, 0}, _
                                          {0, 0.5, 0, 0.2, 0.3, 0}, _
                                          {0, 0.5, 0, 0.2, 0.3, 0}, _
                                          {0, 0.5, 0, 0.2, 0.3, 0}, _
                                          {0, 0, 0, 0.2, 0, 0.8}, _
                                          {0.2, 0.4, 0.4, 0, 0.1, 0}, _
                                          {0, 0.5, 0, 0.5, 0, 0}, _
                                          {0, 0.3, 0.2, 0.5, 0, 0}, _
                                          {0, 0, 0, 0.5, 0, 0.5}, _
                                          {0.5, 0, 0, 0.5, 0, 0}, _
                                          {0, 0.2, 0, 0.8, 0, 0}, _
                                          {0, 0, 0, 1, 0, 0}, _
                                          {0, 0, 0, 1, 0, 0}, _
                                          {0, 0, 0, 0.5, 0.5, 0}, _
                                          {0, 0, 0.5, 0.5, 0, 0}, _
                                          {0, 0, 0, 0.7, 0.2, 0.1}, _
                                          {0, 0, 0, 0.8, 0, 0.2}, _
                                          {0, 0, 0, 0.8, 0, 0.2}, _
                                          {0, 0, 0, 0.8, 0.2, 0}, _
                                          {0, 0, 0.2, 0.8, 0, 0}, _
                                          {0, 0.2, 0, 0.8, 0, 0}, _
                                          {0.2, 0, 0, 0.8, 0, 0}, _
                                          {0, 0.3, 0, 0.3, 0.4, 0}, _
                                          {0, 0.3, 0, 0.5, 0.2, 0}, _
                                          {0, 0.3, 0, 0, 0.7, 0}, _
                                          {0, 0.4, 0, 0, 0.3, 0.3}, _
                                          {0, 0.2, 0, 0.2, 0.6, 0}, _
                                          {0, 0, 0, 0.3, 0.7, 0}, _
                                          {0, 0.2, 0, 0.2, 0.6, 0}, _
                                          {0, 0.2, 0, 0.2, 0.6, 0}, _
                                          {0, 0.2, 0, 0.2, 0.6, 0}, _
                                          {0, 0, 0, 0.4, 0.5, 0.1}}
    ''' <summary>
    ''' Rate table keyed by skill cost. Column 0 holds the cost itself, so row r has cost 1 + r /
    ''' 10, up to 5. Column 1 is the cap gained per level, and columns 2 to 7 are the values
    ''' calcLevelCap uses as a title's starting cap and the ceiling before the next title. Column 8
    ''' is the gain per level beyond 200. Cheaper skills sit in lower rows and reach higher caps:
    ''' column 7 is 595 for cost 1 but 355 for cost 5.
    ''' </summary>
    Private costToRate As Double(,) = {{1, 5, 55, 195, 355, 485, 545, 595, 25}, _
{1.1, 5, 55, 195, 355, 485, 545, 595, 25}, _
{1.2, 5, 55, 195, 355, 485, 545, 595, 25}, _
{1.3, 5, 55, 195, 355, 485, 545, 595, 25}, _
{1.4, 5, 55, 195, 355, 485, 545, 595, 25}, _
{1.5, 4, 50, 175, 325, 445, 495, 535, 20}, _
{1.6, 4, 50, 175, 325, 445, 495, 535, 20}, _
{1.7, 4, 50, 175, 325, 445, 495, 535, 20}, _
{1.8, 4, 50, 175, 325, 445, 495, 535, 20}, _
{1.9, 4, 50, 175, 325, 445, 495, 535, 20}, _
{2, 4, 50, 175, 325, 445, 495, 535, 20}, _
{2.1, 4, 50, 175, 325, 445, 495, 535, 20}, _
{2.2, 4, 50, 175, 325, 445, 495, 535, 20}, _
{2.3, 4, 50, 175, 325, 445, 495, 535, 20}, _
{2.4, 4, 50, 175, 325, 445, 495, 535, 20}, _
{2.5, 4, 45, 155, 295, 405, 445, 475, 15}, _
{2.6, 4, 45, 155, 295, 405, 445, 475, 15}, _
{2.7, 4, 45, 155, 295, 405, 445, 475, 15}, _
{2.8, 4, 45, 155, 295, 405, 445, 475, 15}, _
{2.9, 4, 45, 155, 295, 405, 445, 475, 15}, _
{3, 4, 45, 155, 295, 405, 445, 475, 15}, _
{3.1, 4, 45, 155, 295, 405, 445, 475, 15}, _
{3.2, 4, 45, 155, 295, 405, 445, 475, 15}, _
{3.3, 4, 45, 155, 295, 405, 445, 475, 10}, _
{3.4, 4, 45, 155, 295, 405, 445, 475, 10}, _
{3.5, 3, 40, 135, 265, 365, 395, 415, 10}, _
{3.6, 3, 40, 135, 265, 365, 395, 415, 10}, _
{3.7, 3, 40, 135, 265, 365, 395, 415, 10}, _
{3.8, 3, 40, 135, 265, 365, 395, 415, 10}, _
{3.9, 3, 40, 135, 265, 365, 395, 415, 10}, _
{4, 3, 40, 135, 265, 365, 395, 415, 10}, _
{4.1, 3, 40, 135, 265, 365, 395, 415, 10}, _
{4.2, 3, 40, 135, 265, 365, 395, 415, 10}, _
{4.3, 3, 40, 135, 265, 365, 395, 415, 10}, _
{4.4, 3, 40, 135, 265, 365, 395, 415, 10}, _
{4.5, 3, 35, 115, 245, 325, 345, 355, 5}, _
{4.6, 3, 35, 115, 245, 325, 345, 355, 5}, _
{4.7, 3, 35, 115, 245, 325, 345, 355, 5}, _
{4.8, 3, 35, 115, 245, 325, 345, 355, 5}, _
{4.9, 3, 35, 115, 245, 325, 345, 355, 5}, _
{5, 3, 35, 115, 245, 325, 345, 355, 5}}
    ''' <summary>
    ''' Attribute total reachable by level 200, one row per breed in breedNames order and one column
    ''' per attribute. attrCap counts this total including the breed's starting value.
    ''' </summary>
    Public breedCaps As Integer(,) = {{472, 480, 480, 480, 480, 480}, {464, 544, 480, 464, 512, 448}, {464, 464, 448, 512, 480, 512}, {512, 480, 512, 400, 400, 400}}
    ''' <summary>
    ''' Extra attribute cap gained per level above 200, with the same layout as breedCaps.
    ''' </summary>
    Public breedCaps2 As Integer(,) = {{15, 15, 15, 15, 15, 15}, {15, 20, 10, 15, 20, 15}, {10, 10, 15, 20, 15, 20}, {20, 15, 20, 10, 10, 10}}

    ''' <summary>
    ''' Starting attribute values per breed. The attribute cost and cap formulas both count from
    ''' here, so improvement 0 means the attribute sits at this value.
    ''' </summary>
    Public breedInit As Integer(,) = {{6, 6, 6, 6, 6, 6}, {3, 15, 6, 6, 10, 3}, {3, 3, 3, 15, 6, 10}, {15, 6, 10, 3, 3, 3}}
    ''' <summary>
    ''' Per-point cost multiplier for each breed and attribute, applied to the attribute's current
    ''' value by calcAttrCost.
    ''' </summary>
    Public breedCosts As Integer(,) = {{2, 2, 2, 2, 2, 2}, {2, 1, 3, 2, 1, 2}, {3, 3, 2, 1, 2, 1}, {1, 2, 1, 3, 3, 3}}
    ''' <summary>
    ''' Breed names; a breed's position is the breedID row of every breed table.
    ''' </summary>
    Public breedNames As String() = {"Solitus", "Opifex", "Nanomage", "Atrox"}
    ''' <summary>
    ''' Base hit points added once in calcHP, before the level and skill 0 contributions.
    ''' </summary>
    Public breedBaseHP As Integer() = {10, 15, 10, 25}
    ''' <summary>
    ''' Base nano points added once in calcNP.
    ''' </summary>
    Public breedBaseNP As Integer() = {10, 10, 15, 8}
    ''' <summary>
    ''' Hit points per point of skill 0, multiplied in calcHP.
    ''' </summary>
    Public breedBodyFac As Integer() = {3, 3, 2, 4}
    ''' <summary>
    ''' Nano points per point of skill 1, multiplied in calcNP.
    ''' </summary>
    Public breedNanoFac As Integer() = {3, 3, 4, 2}
    ''' <summary>
    ''' Per-level hit point adjustment by breed, added to the profession's per-level figure before
    ''' multiplying by level.
    ''' </summary>
    Public breedHP As Integer() = {0, -1, -1, 0}
    ''' <summary>
    ''' Per-level nano point adjustment by breed, added to the profession's per-level figure before
    ''' multiplying by level.
    ''' </summary>
    Public breedNP As Integer() = {0, -1, 1, -2}
    ''' <summary>
    ''' Hit points per level, one row per title level 1 to 6 and one column per profession. calcHP
    ''' reads row title level minus 1, so levels in title 7 use the last row.
    ''' </summary>
    Public profHP As Integer(,) = {{6, 6, 6, 6, 7, 6, 6, 6, 6, 6, 6, 6, 6, 6}, _
                                   {7, 7, 7, 6, 8, 6, 7, 7, 7, 6, 6, 7, 7, 6}, _
                                   {8, 7, 7, 6, 9, 6, 7, 8, 7, 6, 6, 8, 8, 7}, _
                                   {8, 8, 7, 6, 10, 6, 8, 9, 8, 6, 6, 9, 9, 7}, _
                                   {9, 8, 8, 6, 11, 6, 8, 10, 9, 6, 6, 9, 10, 8}, _
                                   {9, 9, 9, 6, 12, 6, 10, 11, 12, 6, 6, 10, 11, 9}}
    ''' <summary>
    ''' Nano points per level, with the same layout and title 7 clamping as profHP.
    ''' </summary>
    Public profNP As Integer(,) = {{4, 5, 4, 4, 4, 4, 4, 4, 4, 4, 4, 4, 4, 4}, _
                                   {5, 5, 5, 5, 4, 5, 4, 4, 4, 5, 5, 4, 4, 5}, _
                                   {5, 6, 5, 6, 4, 6, 4, 4, 4, 6, 6, 4, 4, 5}, _
                                   {6, 6, 5, 7, 4, 7, 4, 4, 4, 7, 7, 6, 4, 5}, _
                                   {6, 7, 6, 8, 4, 8, 4, 4, 4, 8, 8, 6, 4, 6}, _
                                   {7, 7, 7, 10, 4, 9, 4, 4, 4, 10, 10, 6, 4, 7}}
    ''' <summary>
    ''' Maps a profession number found in a requirement (the val of op 60 or 368) to that
    ''' profession's index in the form's profession list. Entries of -1 are numbers with no
    ''' profession here.
    ''' </summary>
    Public profLookup As Integer() = {-1, 12, 8, 5, 6, 1, 0, 13, 2, 4, 3, 10, 9, -1, 7, 11}
    ''' <summary>
    ''' Level at which each title begins: title n covers levels from titleLevels(n - 1) up to
    ''' titleLevels(n) minus 1, and title 7 starts at 205.
    ''' </summary>
    Public titleLevels As Integer() = {1, 15, 50, 100, 150, 190, 205}
    ''' <summary>
    ''' Last level of the previous title, indexed by calcIP's title level (0 for level 1).
    ''' Subtracting it counts the levels gained within the current title.
    ''' </summary>
    Public LevelAdjustByTL As Integer() = {1, 1, 14, 49, 99, 149, 189, 204}
    ''' <summary>
    ''' IP granted per level within each title level. Index 0 is used only for level 1, so it adds
    ''' nothing.
    ''' </summary>
    Public IPByTL As Integer() = {0, 4000, 10000, 20000, 40000, 80000, 150000, 600000}
    ''' <summary>
    ''' IP total at the LevelAdjustByTL level of each title, so the running total continues without
    ''' a jump. For example, 1500 + 13 * 4000 = 53500 at level 14, which is the base for title 2.
    ''' </summary>
    Public BaseIPByTL As Integer() = {1500, 1500, 53500, 403500, 1403500, 3403500, 6603500, 8853500}

    ''' <summary>
    ''' Names of further stats, matched by position with OtherStatIDList.
    ''' </summary>
    Public OtherStatList As String() = {"Chemical AC", "Cold AC", "Poison AC", "Energy AC", "Fire AC", "Projectile AC", "Melee AC", "Radiation AC", _
                                         "Nano Delta", "Heal Delta", "Add All Defense", "Add All Offense", "Max NCU", "XP (%)", "Weapon Range (%)", "Nano Range (%)", _
                                         "Nano Interrupt (%)", "Nano Cost (%)", "Skill Lock (%)", "Add Chemical Damage", "Add Cold Damage", "Add Energy Damage", "Add Fire Damage", "Add Melee Damage", _
                                         "Add Poison Damage", "Add Projectile Damage", "Add Radiation Damage", "Chemical Damage Shield", "Cold Damage Shield", "Energy Damage Shield", "Fire Damage Shield", "Melee Damage Shield", _
                                         "Poison Damage Shield", "Projectile Damage Shield", "Radiation Damage Shield", "MaxReflectedMeleeAC", "MaxReflectedProjectileAC", "MaxReflectedEnergyAC", _
                                         "MaxReflectedChemicalAC", "MaxReflectedPoisonAC", "MaxReflectedRadiationAC", "MaxReflectedColdAC", "MaxReflectedFireAC", _
                                         "ReflectEnergyAC", "ReflectMeleeAC", "ReflectProjectileAC", "ReflectChemicalAC", "ReflectPoisonAC", "ReflectRadiationAC", "ReflectColdAC", _
                                         "ReflectFireAC", "NanoDamageMultiplier", "CriticalIncrease", "CriticalResistance"}
    ''' <summary>
    ''' Numeric stat IDs for OtherStatList: 54 consecutive values from 400 to 453 in the same order.
    ''' </summary>
    Public OtherStatIDList As Integer() = {400, 401, 402, 403, 404, 405, 406, 407, _
                                         408, 409, 410, 411, 412, 413, 414, 415, _
                                         416, 417, 418, 419, 420, 421, 422, 423, _
                                         424, 425, 426, 427, 428, 429, 430, 431, _
                                         432, 433, 434, 435, 436, 437, 438, 439, _
                                         440, 441, 442, 443, 444, 445, 446, 447, _
                                         448, 449, 450, 451, 452, 453}

    ''' <summary>
    ''' Returns how many points an attribute may be raised above the breed's starting value. Up to
    ''' level 200 the total grows by 3 per level from breedInit and stops at breedCaps; beyond 200
    ''' it is breedCaps plus breedCaps2 for each extra level. Example for breed 0, attribute 0:
    ''' level 10 gives 10 * 3 + 6 = 36, minus 6 = 30; level 205 gives 472 + 5 * 15 - 6 = 541.
    ''' </summary>
    Public Function attrCap(ByVal level As Integer, ByVal breedID As Integer, ByVal attrID As Integer) As Integer
        Dim tempCap As Integer

        If level < 201 Then
            tempCap = (level * 3 + breedInit(breedID, attrID))
            tempCap = IIf(tempCap > breedCaps(breedID, attrID), breedCaps(breedID, attrID), tempCap)
        Else
            tempCap = (breedCaps(breedID, attrID) + (level - 200) * breedCaps2(breedID, attrID))
        End If
        ' Subtracting the starting value turns the total into an improvement count, the unit
        ' recalcIP compares against Improvement.
        tempCap = tempCap - breedInit(breedID, attrID)

        Return tempCap
    End Function

    ''' <summary>
    ''' Cost of raising an attribute by one point when it currently stands at curAV, so the price
    ''' grows linearly with the value.
    ''' </summary>
    Public Function calcAttrCost(ByVal curAV As Integer, ByVal breedID As Integer, ByVal attrID As Integer) As Double
        Return curAV * breedCosts(breedID, attrID)
    End Function

    ''' <summary>
    ''' Cost of raising a skill by one point at value curBS, using the skill-by-profession
    ''' multiplier; the table is indexed skill first.
    ''' </summary>
    Public Function calcSkillCost(ByVal curBS As Integer, ByVal profID As Integer, ByVal skillID As Integer) As Double
        Return curBS * skillCosts(skillID, profID)
    End Function

    ''' <summary>
    ''' Sums the one-point costs from the starting value up to curAV improvements, flooring each
    ''' step as it goes. Example for breed 0, attribute 0 (start 6, multiplier 2): curAV 2 costs 12
    ''' + 14 = 26. Zero or negative curAV costs nothing.
    ''' </summary>
    Public Function calcTotalAttrCost(ByVal curAV As Integer, ByVal breedID As Integer, ByVal attrID As Integer) As Integer
        Dim totalCost As Double = 0
        Dim tempIndex As Integer

        If (curAV > 0) Then
            For tempIndex = 0 To curAV - 1
                totalCost = totalCost + roundDown(calcAttrCost(tempIndex + breedInit(breedID, attrID), breedID, attrID))
            Next
        End If

        Return totalCost
    End Function

    ''' <summary>
    ''' Sums floored one-point costs from a base of 5, so improvement k is priced at (k + 5) times
    ''' the multiplier. Example with multiplier 1.2 and curBS 3: floor(6) + floor(7.2) + floor(8.4)
    ''' = 6 + 7 + 8 = 21. Zero or negative curBS costs nothing.
    ''' </summary>
    Public Function calcTotalSkillCost(ByVal curBS As Integer, ByVal profID As Integer, ByVal skillID As Integer) As Integer
        Dim totalCost As Double = 0
        Dim tempIndex As Integer

        If (curBS > 0) Then
            For tempIndex = 0 To curBS - 1
                totalCost = totalCost + roundDown(calcSkillCost(tempIndex + 5, profID, skillID))
            Next
        End If

        Return totalCost
    End Function

    ''' <summary>
    ''' Returns the title level 1 to 7 by finding the first threshold in titleLevels the level is
    ''' below. Level 14 gives 1, 15 gives 2, 204 gives 6, and 205 or more gives 7.
    ''' </summary>
    Public Function calcTitleLevel(ByVal level As Integer) As Integer
        For index As Integer = 1 To 6
            If level < titleLevels(index) Then Return index
        Next
        Return 7
    End Function

    ''' <summary>
    ''' Returns the last level of the previous title, which is 0 in title 1. Level 60 is below
    ''' titleLevels(3) = 100, so it returns titleLevels(2) - 1 = 49; levels of 205 or more return
    ''' 204.
    ''' </summary>
    Public Function calcPrevTitleLevel(ByVal level As Integer) As Integer
        For index As Integer = 1 To 6
            If level < titleLevels(index) Then Return titleLevels(index - 1) - 1
        Next
        Return 204
    End Function

    ''' <summary>
    ''' Returns the most a skill may be improved at this level for the profession, with the skill's
    ''' cost picking the costToRate row. Up to level 200 the cap is the title's base plus the
    ''' per-level rate for each level since the previous title, limited by the next column. Past 200
    ''' it is column 7 plus column 8 per extra level.
    ''' </summary>
    Public Function calcLevelCap(ByVal level As Integer, ByVal profID As Integer, ByVal skillID As Integer) As Integer
        Dim costToBS As Double = skillCosts(skillID, profID)
        Dim titleLv As Integer = calcTitleLevel(level)
        Dim levelCap As Integer
        Dim levelCap2 As Integer

        If level < 201 Then
            ' Example with cost 1.2 (row 2) at level 60, title 3: this ceiling is column 4, 195.
            ' The line below gives 55 + 5 * (60 - 49) = 110, so 110 is returned.
            levelCap2 = costToRate(costToBS * 10 - 10, titleLv + 1)
            If titleLv = 1 Then
                ' Title 1 has no earlier base, so the cap is simply the rate times the level: cost
                ' 1.2 at level 10 gives 5 * 10 = 50, under the ceiling of 55.
                levelCap = costToRate(costToBS * 10 - 10, 1) * level
            Else
                levelCap = costToRate(costToBS * 10 - 10, titleLv) + costToRate(costToBS * 10 - 10, 1) * (level - calcPrevTitleLevel(level))
            End If
            ' Keep the smaller value so the cap never passes the next column. At level 200 with
            ' cost 1.2, 545 + 5 * 11 = 600 is held at 595, which is where the level 201 formula
            ' continues.
            levelCap2 = IIf(levelCap2 > levelCap, levelCap, levelCap2)
        Else
            ' Continues from column 7, the value level 200 tops out at: cost 1.2 at level 210
            ' gives 595 + 10 * 25 = 845.
            levelCap2 = costToRate(costToBS * 10 - 10, 7) + (level - 200) * costToRate(costToBS * 10 - 10, 8)
        End If

        Return levelCap2
    End Function

    ''' <summary>
    ''' Returns the cap that attributes put on a skill: the weighted attribute sum from
    ''' skillAbilities, doubled above a base of 5 and rounded half up. A skill weighted entirely on
    ''' one attribute at 100 gives (100 - 5) * 2 + 5 = 195. recalcIP passes unbuffed attribute
    ''' values here.
    ''' </summary>
    Public Function calcAbilityCap(ByVal abilities As Integer(), ByVal skillID As Integer) As Integer
        Dim tmpCap As Double = 0

        For a As Integer = 0 To NUM_ATTRS - 1
            tmpCap += (abilities(a) * skillAbilities(skillID, a))
        Next

        Return roundAO((tmpCap - 5) * 2 + 5)
    End Function

    ''' <summary>
    ''' Returns the skill bonus from attributes: a quarter of the same weighted sum calcAbilityCap
    ''' uses, floored, so a weighted sum of 100 gives 25. recalcIP passes the buffed attribute
    ''' values.
    ''' </summary>
    Public Function calcTrickleDown(ByVal abilities As Integer(), ByVal skillID As Integer) As Integer
        Dim tmpCap As Double = 0

        For a As Integer = 0 To NUM_ATTRS - 1
            tmpCap += (abilities(a) * skillAbilities(skillID, a))
        Next

        Return roundDown(tmpCap / 4)
    End Function

    ''' <summary>
    ''' Returns the total IP a character has at a level. Level 1 uses row 0 of the tables; other
    ''' levels use their title level and add that title's per-level IP for each level past the
    ''' previous title's last level. Level 2 gives 1500 + 1 * 4000 = 5500, and level 15 gives 53500
    ''' + 1 * 10000 = 63500.
    ''' </summary>
    Public Function calcIP(ByVal level As Integer) As Integer
        Dim tempTitleLevel As Integer = IIf(level = 1, 0, calcTitleLevel(level))
        Return (BaseIPByTL(tempTitleLevel) + (level - LevelAdjustByTL(tempTitleLevel)) * IPByTL(tempTitleLevel))
    End Function

    ''' <summary>
    ''' Returns base hit points from three parts: the breed base, bd times the breed factor, and
    ''' level times the profession's title row plus the breed adjustment. For breed 0, profession 0,
    ''' bd 10 at level 10: 10 + 10 * 3 + (6 + 0) * 10 = 100.
    ''' </summary>
    Public Function calcHP(ByVal bd As Integer, ByVal level As Integer, ByVal breedID As Integer, ByVal profID As Integer) As Integer
        Dim tempHP As Integer = 0
        Dim tempTitleLevel As Integer = calcTitleLevel(level)

        ' profHP has six rows, so title 7 reuses the title 6 row.
        tempTitleLevel = IIf(tempTitleLevel = 7, 6, tempTitleLevel)
        tempHP = (profHP((tempTitleLevel - 1), profID) + breedHP(breedID)) * level
        Return (breedBaseHP(breedID) + bd * breedBodyFac(breedID) + tempHP)
    End Function

    ''' <summary>
    ''' Mirrors calcHP with the nano tables: the breed base, np times the breed's nano factor, and
    ''' level times the profession's title row plus the breed adjustment.
    ''' </summary>
    Public Function calcNP(ByVal np As Integer, ByVal level As Integer, ByVal breedID As Integer, ByVal profID As Integer) As Integer
        Dim tempNP As Integer = 0
        Dim tempTitleLevel As Integer = calcTitleLevel(level)

        ' Same title 7 clamp as in calcHP, since profNP also has six rows.
        tempTitleLevel = IIf(tempTitleLevel = 7, 6, tempTitleLevel)
        tempNP = (profNP((tempTitleLevel - 1), profID) + breedNP(breedID)) * level
        Return (breedBaseNP(breedID) + np * breedNanoFac(breedID) + tempNP)
    End Function

    ''' <summary>
    ''' Rounds halves upward rather than to even: 2.5 becomes 3 and -2.5 becomes -2.
    ''' </summary>
    Public Function roundAO(ByVal n As Double) As Integer
        Return Math.Floor(n + 0.5)
    End Function

    ''' <summary>
    ''' Drops digits beyond the third decimal before taking the ceiling, so 2.0004 yields 2 while
    ''' 2.5 yields 3.
    ''' </summary>
    Public Function roundUp(ByVal n As Double) As Integer
        Return Math.Ceiling(Math.Floor(n * 1000) / 1000)
    End Function

    ''' <summary>
    ''' Floors toward negative infinity, so -1.5 gives -2. The cost and trickle-down sums use this
    ''' to drop fractional costs.
    ''' </summary>
    Public Function roundDown(ByVal n As Double) As Integer
        Return Math.Floor(n)
    End Function

    ''' <summary>
    ''' Limits the form's alien title control to what level lv allows. Below 110 it allows one per
    ''' ten levels, rounded at 5; from 110 it allows one per five levels above 100 plus 10, up to
    ''' 30. Level 54 allows 5, level 110 allows 12, and level 220 would give 34 and is held at 30.
    ''' </summary>
    Public Sub setMaxAlienTitle(ByVal lv As Integer)
        Dim tmp As Integer
        If lv < 110 Then
            tmp = (lv + 5) \ 10
        Else
            tmp = (lv - 100) \ 5 + 10
            If tmp > 30 Then tmp = 30
        End If
        ' The current value is lowered first so it never sits above the new Maximum once that is
        ' set.
        If modMain.fmMain.nudAlienTitle.Value > tmp Then
            modMain.fmMain.nudAlienTitle.Value = tmp
        End If
        modMain.fmMain.nudAlienTitle.Maximum = tmp
    End Sub

    ''' <summary>
    ''' Linear interpolation of an integer value between two quality levels, rounded with
    ''' Math.Round's default banker's rounding. With lo 1 -&gt; 10 and hi 100 -&gt; 200, quality 50
    ''' gives 49 / 99 * 190 + 10 = 104.04, so 104. Equal qualities return lo_val, which avoids
    ''' dividing by zero, and n_ql outside the range extrapolates along the same line.
    ''' </summary>
    Public Function interpolate(ByVal lo_ql As Integer, ByVal lo_val As Integer, ByVal hi_ql As Integer, ByVal hi_val As Integer, ByVal n_ql As Integer) As Integer
        Dim res As Integer
        If hi_ql = lo_ql Then
            res = lo_val
        Else
            res = Math.Round(Math.Round((n_ql - lo_ql) / (hi_ql - lo_ql) * (hi_val - lo_val) + lo_val, 0))
        End If
        Return res
    End Function

    ''' <summary>
    ''' Checks a requirement table against the character on the main form and returns True if all
    ''' checks pass. Each column is one requirement: row 0 an operator or stat number, row 1 the
    ''' value, row 2 a qualifier. Level, title and stat requirements must be strictly exceeded, and
    ''' the first failing column stops the loop. Profession columns act together: if any is present,
    ''' at least one must match.
    ''' </summary>
    Public Function compareReqToChar(ByVal req_array As Integer(,)) As Boolean
        Dim op As Integer
        Dim val As Integer
        Dim qualifier As Integer
        Dim titleLevel As Integer
        Dim charProf As Integer
        Dim res As Boolean = True
        ' Stays empty when no profession requirement appears, becomes NO at the first one, and
        ' becomes YES once any matches. A later mismatch never resets YES, so several profession
        ' columns behave as an OR.
        Dim profcmp As String = ""
        For col As Integer = req_array.GetLowerBound(1) To req_array.GetUpperBound(1)
            op = req_array(0, col)
            val = req_array(1, col)
            qualifier = req_array(2, col)
            Select Case op
                Case 33
                    ' I don't really understand this, but every item I've looked at does it this way. Seems to always be "LTE" (33, less than or equal to).
                Case 37 ' to a certain number in title levels (control visible when level surpasses this)
                    ' Title level is computed from the form's level control, so the check follows
                    ' the level currently entered.
                    titleLevel = calcTitleLevel(CInt(modMain.fmMain.nudLevel.Value))
                    If titleLevel > val Then
                    Else
                        res = False
                        Exit For
                    End If
                Case 54 ' to a certain number in levels (info window visible when level surpasses this)
                    If CInt(modMain.fmMain.nudLevel.Value) > val Then
                    Else
                        res = False
                        Exit For
                    End If
                Case 60
                    '60 = is a certain profession
                    If profcmp = "" Then profcmp = "NO"
                    ' profLookup converts the requirement's profession number to a position in the
                    ' form's profession list before comparing with SelectedIndex.
                    charProf = profLookup(val)
                    If modMain.fmMain.cmbProf.SelectedIndex = charProf Then
                        profcmp = "YES"
                    End If
                Case 215 ' info window visible only to your player
                    res = False
                    Exit For
                Case 368
                    If profcmp = "" Then profcmp = "NO"
                    charProf = profLookup(val)
                    ' Besides the listed profession, this operator also passes when the form's
                    ' profession index is 1.
                    If modMain.fmMain.cmbProf.SelectedIndex = charProf Or modMain.fmMain.cmbProf.SelectedIndex = 1 Then
                        profcmp = "YES"
                    End If
                Case 455 ' Causes the window not to be visible -purpose unknown
                    res = False
                    Exit For
                Case Else
                    ' There's a lot of different values of op with a corresponding skill id. Check if that's what we've got here.
                    ' The special cases each have their own handling requirements, Case 60 profession is handled specially
                    If op > 0 And op <= 224 Then
                        Dim j As Integer
                        j = modEquipment.objSkillDict.Find_AOSID_From_AOInternalID(op)

                        If j <> -1 Then
                            ' Results below 100 are skill indices. The character value is the
                            ' naked value plus the EQUIP_MODS and IMP_MODS columns of
                            ' combinedSkillMods, and it must exceed val.
                            If j < 100 Then
                                If CInt(skillsCA(j).NakedValue) + combinedSkillMods(j, EQUIP_MODS) + combinedSkillMods(j, IMP_MODS) > val Then
                                Else
                                    res = False
                                    Exit For
                                End If
                            ElseIf j >= 200 And j <= 205 Then
                                ' Results 200 to 205 are the six attributes offset by 200, and the
                                ' same naked-plus-modifiers sum must exceed val. Any other result
                                ' passes without a check.
                                If CInt(attrCA(j - 200).NakedValue) + combinedAttributeMods(j - 200, EQUIP_MODS) + combinedAttributeMods(j - 200, IMP_MODS) > val Then
                                Else
                                    res = False
                                    Exit For
                                End If
                            End If


                        End If
                    ElseIf op = 0 And qualifier = 93 And val >= 1250 And val <= 1252 Then
                        ' Operator 0 with qualifier 93 and a value from 1250 to 1252 is checked
                        ' against the highest selected rank of the named perk: rank 3 maps to
                        ' 1252, rank 2 to 1251, rank 1 to 1250 and none to 0. Ranks are tested
                        ' from highest down, so the best one wins.
                        Dim altechlv As Integer = 0
                        If modPerks.AIPerks(modPerks.GetPerkIndex(modPerks.AIPerks, "Alien Technology Expertise", 3, -1)).Selected = True Then
                            altechlv = 1252
                        ElseIf modPerks.AIPerks(modPerks.GetPerkIndex(modPerks.AIPerks, "Alien Technology Expertise", 2, -1)).Selected = True Then
                            altechlv = 1251
                        ElseIf modPerks.AIPerks(modPerks.GetPerkIndex(modPerks.AIPerks, "Alien Technology Expertise", 1, -1)).Selected = True Then
                            altechlv = 1250
                        Else
                            altechlv = 0
                        End If
                        ' Passes when the mapped rank value is at least val, unlike the strict
                        ' comparisons above.
                        If altechlv < val Then
                            res = False
                            Exit For
                        End If
                    End If
            End Select
        Next col

        ' Prof compare string set means we are trying to pick a specific prof
        If profcmp = "NO" Then res = False

        ' Assigning to the function name sets the return value; by here res is False if any check
        ' failed or no listed profession matched.
        compareReqToChar = res

    End Function

    ''' <summary>
    ''' Recomputes the whole build after a change: remaining IP, each attribute's and skill's cap
    ''' and clamped improvement, trickle-down, and base hit and nano points. It reads the level,
    ''' profession and breed from the main form and writes results into attrCA, skillsCA, hpCA, npCA
    ''' and the form's IP label.
    ''' </summary>
    Sub recalcIP()

        Dim cp As Integer = modMain.fmMain.ProfIndex
        Dim cb As Integer = modMain.fmMain.BreedIndex
        Dim attrA As Integer() = New Integer(5) {}
        Dim unbuffedAttrA As Integer() = New Integer(5) {}

        ' Skipped entirely while noRecalc or initApp is set, leaving every control's IPLeft
        ' untouched.
        If noRecalc Or initApp Then Exit Sub

        ' pIP starts as the level's full IP grant and is reduced below by each attribute's and
        ' skill's cumulative cost.
        Dim pIP As Integer = calcIP(modMain.fmMain.NudLevelValue)
        Dim z As Integer
        For z = 0 To NUM_ATTRS - 1
            ' Every control is shown the full pool first, so the display still has a value when
            ' the exit below stops the recalculation for a missing profession or breed.
            attrCA(z).IPLeft = pIP
        Next
        For z = 0 To NUM_SKILLS - 1
            skillsCA(z).IPLeft = pIP
        Next

        ' Without a profession and breed the cost tables cannot be indexed, so nothing else is
        ' computed.
        If cp = -1 Or cb = -1 Then Exit Sub

        Dim newImprove As Integer
        Dim curImprove As Integer
        Dim cost As Integer
        Dim cap As Integer

        For z = 0 To NUM_ATTRS - 1
            ' UseHandler is turned off while MaxImprove and Improvement are rewritten, then turned
            ' back on before changed() is called once for the attribute.
            attrCA(z).UseHandler = False
            curImprove = attrCA(z).Improvement
            cap = attrCap(modMain.fmMain.NudLevelValue, cb, z)
            ' The stored improvement is clamped into 0 to cap, so a lower level or a different
            ' breed trims it rather than leaving it over the cap.
            newImprove = (IIf(curImprove > cap, cap, curImprove))
            newImprove = CInt(IIf(newImprove < 0, 0, newImprove))
            attrCA(z).MaxImprove = cap
            attrCA(z).Improvement = newImprove
            cost = calcTotalAttrCost(newImprove, cb, z)
            pIP -= cost
            ' Both arrays are filled here because the skill loop needs them: Value feeds
            ' trickle-down and Unbuffed feeds the ability cap.
            attrA(z) = attrCA(z).Value
            unbuffedAttrA(z) = attrCA(z).Unbuffed
            attrCA(z).UseHandler = True
            attrCA(z).changed()
        Next
        For z = 0 To NUM_SKILLS - 1
            skillsCA(z).UseHandler = False
            curImprove = skillsCA(z).Improvement
            cap = calcLevelCap(modMain.fmMain.NudLevelValue, cp, z)
            ' A skill's cap is the lower of its level cap and the cap from unbuffed attributes;
            ' for example, a level cap of 110 and an ability cap of 195 leave 110.
            cap = (IIf(cap > calcAbilityCap(unbuffedAttrA, z), calcAbilityCap(unbuffedAttrA, z), cap))
            newImprove = (IIf(curImprove > cap, cap, curImprove))
            newImprove = CInt(IIf(newImprove < 0, 0, newImprove))
            skillsCA(z).MaxImprove = cap
            skillsCA(z).Improvement = newImprove
            ' The cost is taken on the clamped improvement, so any points trimmed by a lower cap
            ' go back into the pool.
            cost = calcTotalSkillCost(newImprove, cp, z)
            pIP -= cost
            ' Trickle-down uses the buffed attribute values, unlike the cap above.
            skillsCA(z).TrickleDown = calcTrickleDown(attrA, z)
            skillsCA(z).UseHandler = True
            skillsCA(z).changed()
        Next
        ' The remainder is written as is, even when it is below zero.
        modMain.fmMain.LblIPText = CStr(pIP)

        For z = 0 To NUM_ATTRS - 1
            ' Every control is given the final remaining pool once all costs are known.
            attrCA(z).IPLeft = pIP
        Next
        For z = 0 To NUM_SKILLS - 1
            skillsCA(z).IPLeft = pIP
        Next

        ' Hit and nano points read the displayed values of skills 0 and 1, parsed with CInt, so
        ' they reflect the changed() updates made in the skill loop.
        hpCA.BaseValue = calcHP(CInt(skillsCA(0).lblValue.Text), modMain.fmMain.NudLevelValue, cb, cp)
        npCA.BaseValue = calcNP(CInt(skillsCA(1).lblValue.Text), modMain.fmMain.NudLevelValue, cb, cp)

    End Sub
End Module
