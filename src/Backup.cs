/*
 * Backs up and restores a 7 Days To Die server's world and save data, driven by the settings in
 * Server.Config. Start visits each comma-separated backup location in turn. For each one it prunes
 * older backups, archives inactive players, and then hands the world folder and the save-game
 * folder to AsyncBackup, which zips or copies them. It also copies the config files and the RAT4
 * database using the same timestamp. Restore takes an archive name relative to the first location,
 * decides from its entries whether it holds a save game or a world, and extracts it over the
 * matching folder.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.VisualBasic.FileIO;
using RAT4.My;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Threading.Tasks;
using Telerik.WinControls.Zip;
using Telerik.WinControls.Zip.Extensions;
using FileSystem = Microsoft.VisualBasic.FileIO.FileSystem;

namespace RAT4
{
	/// <summary>
	/// Holds no fields; every path and option is read from Server.Config, the settings and the
	/// AppData folder on each call.
	/// </summary>
	internal static class Backup
	{
		/// <summary>
		/// filePath is a file name inside the first backup location. The save branch takes folder
		/// names from its first two underscore-separated parts, so "World_Game_stamp.zip" restores
		/// into Saves\World\Game. A name with no underscore makes sGameInfo[1] throw.
		/// </summary>
		internal static async Task<Dictionary<string, string>> Restore(string filePath)
		{
			// Only the first entry of OutputLocation is used, even when several are configured.
			string sZipPath = Server.Config.Backup.OutputLocation.Split(new char[]
			{
				','
			})[0] + "/" + filePath;
			Dictionary<string, string> dFeedback = new Dictionary<string, string>();
			bool bSuccess = true;
			// Opening is outside any try, so a missing or unreadable archive throws out of Restore
			// instead of returning feedback.
			ZipArchive zipArchive = ZipFile.OpenRead(sZipPath);
			bool bGameWorld = false;
			bool bSaveGame = false;
			// The scan stops at the first decisive entry. If a map_info.xml entry, matched by its
			// last path segment, comes first, the archive counts as a world; if an entry under
			// "Region/" comes first, it counts as a save game.
			foreach (ZipArchiveEntry zipEntry in zipArchive.Entries)
			{
				if (Operators.CompareString(zipEntry.Name, "map_info.xml", false) == 0)
				{
					bGameWorld = true;
					break;
				}
				if (zipEntry.FullName.StartsWith("Region/"))
				{
					bSaveGame = true;
					break;
				}
			}
			if (!bSaveGame & !bGameWorld)
			{
				dFeedback.Add("success", Conversions.ToString(false));
				dFeedback.Add("error", "Unable to determine if ZIP file is a Save Game or World Save archive.");
				return dFeedback;
			}
			if (bSaveGame)
			{
				string[] sGameInfo = filePath.Split(new char[]
				{
					'_'
				});
				string sPath;
				// A non-empty SaveGamePath overrides the default Saves folder under AppData.
				if (Operators.CompareString(Server.Config.SaveGamePath, "", false) != 0)
				{
					sPath = Server.Config.SaveGamePath + "\\" + sGameInfo[0] + "\\" + sGameInfo[1];
				}
				else
				{
					sPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\\7DaysToDie\\Saves\\" + sGameInfo[0] + "\\" + sGameInfo[1];
				}
				// The target folder is deleted before extraction, so a failed extraction leaves it
				// missing or partly written.
				if (Directory.Exists(sPath))
				{
					Directory.Delete(sPath, true);
				}
				try
				{
					ZipFile.ExtractToDirectory(sZipPath, sPath);
				}
				catch (Exception ex)
				{
					dFeedback.Add("error", "Error restoring save game");
					dFeedback.Add("error_details", ex.Message);
					bSuccess = false;
				}
			}
			else if (bGameWorld)
			{
				// A world is always restored into the AppData GeneratedWorlds folder for the
				// configured GameWorld, whichever source folder Start backed it up from.
				string sWorldPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\\7DaysToDie\\GeneratedWorlds\\" + Server.Config.GameWorld;
				if (Directory.Exists(sWorldPath))
				{
					Directory.Delete(sWorldPath, true);
				}
				try
				{
					ZipFile.ExtractToDirectory(sZipPath, sWorldPath);
				}
				catch (Exception ex)
				{
					dFeedback.Add("error", "Error restoring game world");
					dFeedback.Add("error_details", ex.Message);
					bSuccess = false;
				}
			}
			// bSuccess turns false only when extraction threw; in that case "error" and
			// "error_details" were already added.
			dFeedback.Add("success", Conversions.ToString(bSuccess));
			return dFeedback;
		}

		/// <summary>
		/// Runs the whole backup once per location and returns the save-game feedback from the last
		/// location processed. Any early return stops the locations that follow it.
		/// </summary>
		internal static async Task<Dictionary<string, string>> Start()
		{
			Dictionary<string, string> dFeedback = new Dictionary<string, string>();
			// Colons are stripped from the configured format so the stamp is valid in file names.
			// The same stamp ties together every file written in this run, and pruning uses it to
			// find them again.
			string sTime = DateTime.Now.ToString(MySettingsProperty.Settings.DateTimeFormat.Replace(":", ""));
			Dictionary<string, string> dBackupFeedback = new Dictionary<string, string>();
			string[] sBackupLocations = Server.Config.Backup.OutputLocation.Split(new char[]
			{
				','
			});
			foreach (string sBackupLocation in sBackupLocations)
			{
				// An empty entry, for example from a trailing comma, is never created and fails
				// the check below, which aborts the run.
				if (Operators.CompareString(sBackupLocation, "", false) != 0 && !Directory.Exists(sBackupLocation))
				{
					Directory.CreateDirectory(sBackupLocation);
				}
				if (Operators.CompareString(sBackupLocation, "", false) == 0 || !Directory.Exists(sBackupLocation))
				{
					Utils.RATLog("Unable to begin backup, invalid 'Backup Destination Location', on the backup tab.", false, null);
					dFeedback.Add("success", Conversions.ToString(false));
					dFeedback.Add("error_message", "Unable to begin backup, invalid 'Backup Destination Location', on the backup tab.");
					return dFeedback;
				}
				await cEVENTS.ProcessEvent("BACKUP STARTED", "", null, null);
				try
				{
					if (Server.Config.Backup.DeleteOldEnabled)
					{
						if (Server.Config.Backup.CompressionEnabled)
						{
							// Backup archives are ordered oldest first by creation time. The
							// untimestamped world archive World.zip does not match the
							// World_Game*.zip pattern, so it is never pruned.
							IOrderedEnumerable<FileInfo> backupFiles = new DirectoryInfo(sBackupLocation).GetFiles(Server.Config.GameWorld + "_" + Server.Config.GameName + "*.zip").OrderBy(x => x.CreationTime);
							int iDeleted = 0;
							foreach (FileInfo fiBackupFile in backupFiles)
							{
								if (!fiBackupFile.Name.StartsWith(Server.Config.GameWorld + "_" + Server.Config.GameName))
								{
									continue;
								}
								// GetFiles already produced a fixed array, so Count stays constant
								// while iDeleted grows. With 5 backups and KeepLastBackups 3,
								// deletion stops after 3, leaving 2 plus the backup about to be
								// made.
								if (backupFiles.Count() - iDeleted < Server.Config.Backup.KeepLastBackups)
								{
									break;
								}
								iDeleted++;
								// The third underscore-separated part is the stamp:
								// "World_Game_stamp.zip" gives "stamp". The query then removes
								// every file matching "*_stamp*.*", including the config and
								// database copies from that run. Underscores in GameWorld or
								// GameName shift which part is picked.
								string sNameSplit = fiBackupFile.Name.Split(new char[]
								{
									'_'
								})[2].Replace(".zip", "");
								string sQuery = string.Format("*_{0}*.*", sNameSplit);
								Directory.GetFiles(sBackupLocation, sQuery, System.IO.SearchOption.TopDirectoryOnly).ToList().ForEach(fName => File.Delete(fName));
							}
						}
						else
						{
							// Uncompressed backups are folders named like the archives but without
							// ".zip", as AsyncBackup writes them.
							IOrderedEnumerable<DirectoryInfo> backupFolders = new DirectoryInfo(sBackupLocation).GetDirectories(Server.Config.GameWorld + "_" + Server.Config.GameName + "*").OrderBy(x => x.CreationTime);
							int iDeleted = 0;
							foreach (DirectoryInfo diBackupFolder in backupFolders)
							{
								if (!diBackupFolder.Name.StartsWith(Server.Config.GameWorld + "_" + Server.Config.GameName))
								{
									continue;
								}
								if (backupFolders.Count() - iDeleted < Server.Config.Backup.KeepLastBackups)
								{
									break;
								}
								iDeleted++;
								// The folder is removed first, then the loose config and database
								// files that carry the same stamp.
								FileSystem.DeleteDirectory(sBackupLocation + "\\" + diBackupFolder.Name, DeleteDirectoryOption.DeleteAllContents);
								string sNameSplit2 = diBackupFolder.Name.Split(new char[]
								{
									'_'
								})[2].Replace(".zip", "");
								string sQuery2 = string.Format("*_{0}*.*", sNameSplit2);
								Directory.GetFiles(sBackupLocation, sQuery2, System.IO.SearchOption.TopDirectoryOnly).ToList().ForEach(fName => File.Delete(fName));
							}
						}
					}
				}
				catch (Exception ex)
				{
					// This event is not awaited. A pruning error is only logged, and the backup
					// goes on.
					cEVENTS.ProcessEvent("BACKUP FAILED", "", null, null);
					Utils.RATLog("ERROR: Exception while deleting old backups: " + ex.Message, false, null);
				}
				if (Server.Config.ArchivePlayers.Enabled)
				{
					Players.ArchiveInactivePlayers(Server.Config.ArchivePlayers.Days);
				}
				System.IO.Compression.CompressionLevel compressionLevel;
				// CompressionType 0, 1 and 2 map to None, Fastest and Optimal; any other value
				// falls back to Fastest.
				switch (Server.Config.Backup.CompressionType)
				{
				case 0:
					compressionLevel = System.IO.Compression.CompressionLevel.NoCompression;
					break;
				case 1:
					compressionLevel = System.IO.Compression.CompressionLevel.Fastest;
					break;
				case 2:
					compressionLevel = System.IO.Compression.CompressionLevel.Optimal;
					break;
				default:
					compressionLevel = System.IO.Compression.CompressionLevel.Fastest;
					break;
				}
				string sRWGWorldFolder = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\\7DaysToDie\\GeneratedWorlds\\" + Server.Config.GameWorld;
				string sUserDataWorldFolder = Server.Config.UserDataFolder + "\\GeneratedWorlds\\" + Server.Config.GameWorld;
				string sPregenWorldFolder = Server.Config.ServerPath + "\\Data\\Worlds\\" + Server.Config.GameWorld;
				// The keyed Collection carries "compress", "c_level", "destination" and "source"
				// to AsyncBackup, which reads them by these names.
				Collection MyCollection = new Collection();
				MyCollection.Add(Server.Config.Backup.CompressionEnabled, "compress", null, null);
				MyCollection.Add(compressionLevel, "c_level", null, null);
				// The world archive name has no stamp, so each location keeps a single world copy.
				MyCollection.Add(sBackupLocation + "\\" + Server.Config.GameWorld + ".zip", "destination", null, null);
				// Sources are tried in order: the user data folder, then the pregenerated world
				// under ServerPath, then the AppData generated world. If none exist, the run fails
				// and the save game is not backed up.
				if (Operators.CompareString(Server.Config.UserDataFolder, "", false) != 0 && Directory.Exists(sUserDataWorldFolder))
				{
					MyCollection.Add(sUserDataWorldFolder, "source", null, null);
				}
				else if (Directory.Exists(sPregenWorldFolder))
				{
					MyCollection.Add(sPregenWorldFolder, "source", null, null);
				}
				else if (Directory.Exists(sRWGWorldFolder))
				{
					MyCollection.Add(sRWGWorldFolder, "source", null, null);
				}
				else
				{
					Dictionary<string, string> dWorldMissingFeedback = new Dictionary<string, string>();
					Utils.RATLog(string.Format("Error: Unable to locate game world, game world not backed up!\r\nChecked in order, the following folders: User Data Folder: {0}{1}Pregen Folder: {2}{3}RWG Default Folder: {4}", new object[]
					{
						sUserDataWorldFolder,
						"\r\n",
						sPregenWorldFolder,
						"\r\n",
						sRWGWorldFolder
					}), false, null);
					await cEVENTS.ProcessEvent("BACKUP FAILED", "", null, null);
					dWorldMissingFeedback.Add("success", Conversions.ToString(false));
					return dWorldMissingFeedback;
				}
				// An existing world archive at the destination causes the world step to be skipped
				// rather than overwritten.
				if (!File.Exists(Conversions.ToString(MyCollection["destination"])))
				{
					Dictionary<string, string> dWorldFeedback = new Dictionary<string, string>();
					try
					{
						dWorldFeedback = await Backup.AsyncBackup(MyCollection);
						// On failure, the error keys written by AsyncBackup's inner catch are
						// logged and returned as is.
						if (!Conversions.ToBoolean(dWorldFeedback["success"]))
						{
							Utils.RATLog("Error Backing up Game World: " + dWorldFeedback["error_message"], false, null);
							Utils.RATLog("Detailed Error Message: " + dWorldFeedback["error_detail"], false, null);
							return dWorldFeedback;
						}
					}
					catch (Exception ex)
					{
						Utils.RATLog("Error while backing up game world", false, null);
						Utils.LogException(ex);
					}
				}
				else
				{
					Utils.RATLog(Conversions.ToString(Operators.ConcatenateObject("BACKUP: File already exists, skipping backup of game world (this is not a problem).  File: ", MyCollection["destination"])), false, null);
				}
				string sSaveGamePath = Server.Config.SaveGamePath + "\\" + Server.Config.GameWorld + "\\" + Server.Config.GameName;
				string sSaveGameAP = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\\7DaysToDie\\Saves\\" + Server.Config.GameWorld + "\\" + Server.Config.GameName;
				Collection saveGameCollection = new Collection();
				// A custom SaveGamePath is preferred when its World\Game subfolder exists;
				// otherwise the AppData Saves folder is used.
				if (Operators.CompareString(Server.Config.SaveGamePath, "", false) != 0 && Directory.Exists(sSaveGamePath))
				{
					saveGameCollection.Add(sSaveGamePath, "source", null, null);
				}
				else if (Directory.Exists(sSaveGameAP))
				{
					saveGameCollection.Add(sSaveGameAP, "source", null, null);
				}
				else
				{
					Utils.RATLog(string.Format("Error: Unable to locate save games, game data not backed up!\r\nChecked in order, the following folders: User Data Folder: {0}{1}Pregen Folder: {2}{3}RWG Default Folder: {4}", new object[]
					{
						sUserDataWorldFolder,
						"\r\n",
						sPregenWorldFolder,
						"\r\n",
						sRWGWorldFolder
					}), false, null);
					await cEVENTS.ProcessEvent("BACKUP FAILED", "", null, null);
					dBackupFeedback.Add("success", Conversions.ToString(false));
					return dBackupFeedback;
				}
				saveGameCollection.Add(Server.Config.Backup.CompressionEnabled, "compress", null, null);
				saveGameCollection.Add(compressionLevel, "c_level", null, null);
				// This World_Game_stamp.zip form is the one Restore and the pruning loops split on
				// underscores.
				saveGameCollection.Add(sBackupLocation + "\\" + Server.Config.GameWorld + "_" + Server.Config.GameName + "_" + sTime + ".zip", "destination", null, null);
				try
				{
					dBackupFeedback = await Backup.AsyncBackup(saveGameCollection);
					if (Conversions.ToBoolean(dBackupFeedback["success"]))
					{
						// The label shows the "time" string that AsyncBackup added to its
						// feedback.
						MyProject.Forms.frmMain.lblLastBackup.Text = "Last Backup\r\n" + dBackupFeedback["time"];
						await cEVENTS.ProcessEvent("BACKUP COMPLETED", "", null, null);
					}
					else
					{
						Utils.RATLog("Error Backing up Save Game: " + dBackupFeedback["error_message"], false, null);
						Utils.RATLog("Detailed Error Message: " + dBackupFeedback["error_detail"], false, null);
						await cEVENTS.ProcessEvent("BACKUP FAILED", "", null, null);
					}
				}
				catch (Exception ex)
				{
					Utils.RATLog("Error while backing up save game data", false, null);
					Utils.LogException(ex);
				}
				// The first copy that throws skips the remaining copies, including the database,
				// and sets "success" to false. File.Copy without overwrite throws if the target
				// exists.
				try
				{
					string sServerConfig = "serverconfig.xml";
					if (Operators.CompareString(Server.Config.ServerConfigFilename, "", false) != 0)
					{
						sServerConfig = Server.Config.ServerConfigFilename;
					}
					// Each copy is named World_Game_stamp_ followed by its file name, so the
					// pruning query "*_stamp*.*" finds it later.
					string sFilePath = sBackupLocation + "\\" + Server.Config.GameWorld + "_" + Server.Config.GameName + "_" + sTime + "_" + sServerConfig;
					File.Copy(Server.Config.ServerPath + "\\" + sServerConfig, sFilePath);
					string folderPath;
					if (Operators.CompareString(Server.Config.SaveGamePath, "", false) == 0)
					{
						folderPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\\7DaysToDie\\Saves" ?? "";
					}
					else
					{
						folderPath = Server.Config.SaveGamePath;
					}
					string sFilePath2 = sBackupLocation + "\\" + Server.Config.GameWorld + "_" + Server.Config.GameName + "_" + sTime + "_webpermissions.xml";
					// webpermissions.xml and the admin file are read from the root of the saves
					// folder, not from the world or game subfolder.
					File.Copy(folderPath + "\\webpermissions.xml", sFilePath2);
					string sAdminFile = "serveradmin.xml";
					if (Operators.CompareString(Server.Config.AdminFilename, "", false) != 0)
					{
						sAdminFile = Server.Config.AdminFilename;
					}
					string sFilePath3 = sBackupLocation + "\\" + Server.Config.GameWorld + "_" + Server.Config.GameName + "_" + sTime + "_" + sAdminFile;
					File.Copy(folderPath + "\\" + sAdminFile, sFilePath3);
					// The RAT4 database connection is closed before the file copy; nothing here
					// reopens it.
					frmMain.ratDB.CloseConnection();
					string destFileName = sBackupLocation + "\\" + Server.Config.GameWorld + "_" + Server.Config.GameName + "_" + sTime + "_7d2d_rat4.db";
					File.Copy(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\\BeldeLio\\RAT4\\7d2d_rat4.db", destFileName);
				}
				catch (Exception ex)
				{
					Utils.RATLog("Error during server backup of config files: " + ex.Message, false, null);
					dBackupFeedback["success"] = Conversions.ToString(false);
				}
			}
			return dBackupFeedback;
		}

		/// <summary>
		/// Does the copying or zipping on a thread-pool thread through Task.Run. It always returns
		/// "time" and "success", plus "error_message" and "error_detail" when something fails.
		/// </summary>
		private static async Task<Dictionary<string, string>> AsyncBackup(Collection zipParams)
		{
			Dictionary<string, string> dFeedback = new Dictionary<string, string>();
			bool bBackupSuccess = true;
			try
			{
				await Task.Run(() =>
				{
					try
					{
						if (Conversions.ToBoolean(zipParams["compress"]))
						{
							// The source is first copied to a fixed tempbackup folder, and the zip
							// is built from that copy. The folder is cleared both before and
							// after.
							string sTempFolder = Utils.GetRATDataFolder() + "\\tempbackup";
							if (Directory.Exists(sTempFolder))
							{
								FileSystem.DeleteDirectory(sTempFolder, DeleteDirectoryOption.DeleteAllContents);
							}
							FileSystem.CopyDirectory(Conversions.ToString(zipParams["source"]), sTempFolder, true);
							// c_level holds a System.IO.Compression value. Its name, such as
							// "Fastest", is parsed into the CompressionLevel enum this ZipFile
							// takes, so an unknown name throws into the catch below.
							ZipFile.CreateFromDirectory(sTempFolder, Conversions.ToString(zipParams["destination"]), (CompressionLevel)Enum.Parse(typeof(CompressionLevel), zipParams["c_level"].ToString()), false);
							FileSystem.DeleteDirectory(sTempFolder, DeleteDirectoryOption.DeleteAllContents);
						}
						else
						{
							// Without compression, the source is copied to a folder named like the
							// destination minus ".zip". The replace is called late-bound on the
							// stored string.
							FileSystem.CopyDirectory(Conversions.ToString(zipParams["source"]), Conversions.ToString(NewLateBinding.LateGet(zipParams["destination"], null, "replace", new object[]
							{
								".zip",
								""
							}, null, null, null)), true);
						}
					}
					catch (Exception ex)
					{
						// Failures inside the task are recorded here, so the outer catch only sees
						// exceptions raised by Task.Run itself.
						bBackupSuccess = false;
						dFeedback.Add("error_message", "Exception while deleting old backups!");
						dFeedback.Add("error_detail", ex.Message);
						Utils.RATLog("ERROR: Exception while deleting old backups!", false, null);
						Utils.LogException(ex);
					}
				});
			}
			catch (Exception ex)
			{
				Utils.RATLog("ERROR: Unable to perform backup!", false, null);
				Utils.LogException(ex);
				bBackupSuccess = false;
				dFeedback.Add("error_message", "Unable to perform backup!");
				dFeedback.Add("error_detail", ex.Message);
				// This failure event is raised without being awaited.
				cEVENTS.ProcessEvent("BACKUP FAILED", "", null, null);
			}
			// The format here is fixed and keeps its colons, unlike the file stamp in Start,
			// because it is only displayed on the form.
			string sTime = DateTime.Now.ToString("yyyy-MM-dd @ HH:mm:ss");
			dFeedback.Add("time", sTime);
			dFeedback.Add("success", Conversions.ToString(bBackupSuccess));
			return dFeedback;
		}
	}
}
