// The forms name the core's Utility namespace as "Utility." (Utility.ClsException, Utility.enumErrorType...).
global using Utility = Lanveren.BusinessObject.Utilities.Utility;
