CREATE TABLE servers (
  display_name TEXT DEFAULT 'A 7D2D RAT Enabled Server', remote_host TEXT DEFAULT '127.0.0.1',
  remote_port TEXT DEFAULT '8081', remote_password TEXT DEFAULT 'CHANGEME!',
  remote_on_connection_commands TEXT DEFAULT '', remote_settings_override INTEGER DEFAULT 0,
  remote_auto_connect INTEGER DEFAULT 0, remote_connect_timeout TEXT DEFAULT '10', enable_local_server INTEGER DEFAULT 0,
  keep_alive INTEGER DEFAULT 0, server_ping_check_enabled INTEGER DEFAULT 0,
  health_check_restart_type TEXT DEFAULT 'Never', health_check_max_ram INTEGER DEFAULT 2500,
  user_data_folder TEXT DEFAULT '', server_path TEXT DEFAULT '', server_params TEXT DEFAULT '',
  server_executable_name TEXT DEFAULT '7DaysToDieServer.exe', server_config_filename TEXT DEFAULT 'serverconfig.xml',
  player_list_refresh INTEGER DEFAULT 1, steam_cmd_path TEXT DEFAULT '', steam_cmd_game_version TEXT DEFAULT 'Release',
  steam_cmd_custom_game_version TEXT DEFAULT '', current_game_version TEXT DEFAULT '',
  startup_telnet_connection_delay TEXT DEFAULT '0', server_visibility INTEGER DEFAULT 2,
  server_port TEXT DEFAULT '26900', server_name TEXT DEFAULT 'A New RAT Server!', server_password TEXT DEFAULT '',
  website_url TEXT DEFAULT '', description TEXT DEFAULT '', telnet_enabled INTEGER DEFAULT 1,
  telnet_port TEXT DEFAULT '8081', telnet_password TEXT DEFAULT 'CHANGEME!',
  telnet_max_failed_connection_attempts INTEGER DEFAULT 10, telnet_failed_connections_block_time INTEGER DEFAULT 10,
  show_terminal_window INTEGER DEFAULT 0, wd_enabled INTEGER DEFAULT 1, wd_port TEXT DEFAULT '8080',
  wd_url TEXT DEFAULT '', region TEXT DEFAULT 'NorthAmericaWest', game_name TEXT DEFAULT '7D2DRAT',
  game_world TEXT DEFAULT 'Navezgane', world_gen_seed TEXT DEFAULT 'RWG', world_gen_size INTEGER DEFAULT 4096,
  game_mode TEXT DEFAULT 'GameModeSurvivalMP', game_difficulty INTEGER DEFAULT 2, zombie_speed_normal INTEGER DEFAULT 0,
  zombie_speed_night INTEGER DEFAULT 3, zombie_speed_feral INTEGER DEFAULT 3, zombie_speed_bloodmoon INTEGER DEFAULT 3,
  feral_sense INTEGER DEFAULT 0, build_create_mode INTEGER DEFAULT 0, max_players TEXT DEFAULT '8',
  persistent_player_profiles INTEGER DEFAULT 0, player_safe_zone_level INTEGER DEFAULT 5,
  player_safe_zone_hours INTEGER DEFAULT 5, day_night_length INTEGER DEFAULT 50, day_light_length INTEGER DEFAULT 18,
  pk_mode INTEGER DEFAULT 0, admin_filename TEXT DEFAULT 'serveradmin.xml', eac_enabled INTEGER DEFAULT 1,
  air_drop_hours INTEGER DEFAULT 72, air_drop_marker INTEGER DEFAULT 1, login_confirmation_text TEXT DEFAULT '',
  disabled_protocols TEXT DEFAULT '', server_max_allowed_view_distance INTEGER DEFAULT 12,
  server_max_world_transfer_speed INTEGER DEFAULT 512, dynamic_mesh_enabled INTEGER DEFAULT 1,
  dynamic_mesh_landclaim_only INTEGER DEFAULT 1, dynamic_mesh_landclaim_buffer INTEGER DEFAULT 3,
  dynamic_mesh_max_item_cache INTEGER DEFAULT 3, twitch_server_permission INTEGER DEFAULT 90,
  twitch_bloodmoon_allowed INTEGER DEFAULT 0, ignore_eos_sanctions INTEGER DEFAULT 0,
  enable_map_rendering INTEGER DEFAULT 0, max_queued_mesh_layers INTEGER DEFAULT 1000, max_chunk_age INTEGER DEFAULT -1,
  save_data_limit INTEGER DEFAULT -1, enemy_spawn_mode INTEGER DEFAULT 1, enemy_difficulty INTEGER DEFAULT 2,
  drop_on_death INTEGER DEFAULT 0, drop_on_quit INTEGER DEFAULT 0, loot_abundance INTEGER DEFAULT 100,
  loot_respawn_days INTEGER DEFAULT 30, max_zombies INTEGER DEFAULT 60, max_animals INTEGER DEFAULT 50,
  land_claim_size INTEGER DEFAULT 7, land_claim_dead_zone INTEGER DEFAULT 30, land_claim_expiry_time INTEGER DEFAULT 3,
  land_claim_decay_mode INTEGER DEFAULT 0, land_claim_online_durability INTEGER DEFAULT 4,
  land_claim_offline_durability INTEGER DEFAULT 4, blood_moon_enemy_count INTEGER DEFAULT 8,
  bedroll_dead_zone_size INTEGER DEFAULT 15, bedroll_expiry_time INTEGER DEFAULT 45,
  hide_command_execution_log INTEGER DEFAULT 0, max_uncovered_map_chunks_per_player INTEGER DEFAULT 132072,
  party_shared_xp_range INTEGER DEFAULT 100, landclaim_max_per_player INTEGER DEFAULT 1,
  player_xp_multiplier INTEGER DEFAULT 100, bloodmoon_frequency INTEGER DEFAULT 7, bloodmoon_deviation INTEGER DEFAULT 0,
  bloodmoon_warning INTEGER DEFAULT 8, block_damage_player INTEGER DEFAULT 25, block_damage_ai INTEGER DEFAULT 100,
  block_damage_ai_bloodmoon INTEGER DEFAULT 100, quest_progression_daily_limit INTEGER DEFAULT 3,
  backup_enabled INTEGER DEFAULT 0, backup_compression_enabled INTEGER DEFAULT 1,
  backup_compression_type INTEGER DEFAULT 1, backup_output_location TEXT DEFAULT '', backup_interval INTEGER DEFAULT 360,
  backup_delete_old_enabled INTEGER DEFAULT 1, backup_keep_last_backups INTEGER DEFAULT 12,
  archive_inactive_players INTEGER DEFAULT 0, archive_inactive_players_days INTEGER DEFAULT 15,
  saveworld_enabled INTEGER DEFAULT 1, saveworld_minutes INTEGER DEFAULT 15,
  server_message_display_type TEXT DEFAULT 'Randomly', server_message_display_interval INTEGER DEFAULT 15,
  server_shutdown_wait_time INTEGER DEFAULT 180, write_server_config_on_start INTEGER DEFAULT 1);
CREATE TABLE discord_settings (enabled INTEGER DEFAULT 0, autoconnect INTEGER DEFAULT 0, bot_name TEXT DEFAULT '7D2D_RAT_Bot', bot_token TEXT DEFAULT '');
CREATE TABLE server_voting (api_key TEXT DEFAULT '');
CREATE TABLE rat (rat_version INTEGER);
CREATE TABLE players (player_name TEXT, steam_id TEXT, player_id INTEGER, cross_id TEXT, xbl_id TEXT, ip TEXT, ping INTEGER, total_play_time INTEGER, pos TEXT, rot TEXT, group_name TEXT, last_teleport TEXT, health INTEGER, stamina REAL, level REAL, admin_level TEXT, score INTEGER, player_kills INTEGER, zombie_kills INTEGER, deaths INTEGER, remote TEXT, game_stage INTEGER, status TEXT, last_seen TEXT, country TEXT DEFAULT '', discord_linked_account TEXT);
CREATE TABLE players_rat (cross_id TEXT, bank_balance INTEGER DEFAULT 0);
CREATE TABLE teleport_dests (id INTEGER PRIMARY KEY AUTOINCREMENT, cross_id TEXT, port_name TEXT, port_coords TEXT);
CREATE TABLE buffs (command TEXT, description TEXT);
CREATE TABLE inv_history (id INTEGER PRIMARY KEY AUTOINCREMENT, cross_id TEXT, date_time INTEGER, player_pos TEXT, player_pos_x INTEGER, player_pos_y INTEGER, player_pos_z INTEGER, item_name TEXT, item_location TEXT, item_count INTEGER, item_quality INTEGER);
CREATE TABLE groups (group_id INTEGER PRIMARY KEY AUTOINCREMENT, group_name TEXT, group_tag TEXT, group_desc TEXT);
CREATE TABLE group_attrs (attr_id INTEGER PRIMARY KEY AUTOINCREMENT, group_id INTEGER, attr_name TEXT, attr_desc TEXT, attr_key TEXT, attr_value TEXT, attr_category TEXT, attr_scope TEXT);
CREATE TABLE gb_bags (id INTEGER PRIMARY KEY AUTOINCREMENT, bag_name TEXT, bag_chance INTEGER, enabled INTEGER, is_excluded INTEGER, group_name TEXT);
CREATE TABLE gb_bag_items (id INTEGER PRIMARY KEY AUTOINCREMENT, bag_id INTEGER, item_code TEXT, item_name TEXT, quality_min INTEGER, quality_max INTEGER, quantity_min INTEGER, quantity_max INTEGER, per_chance INTEGER, enabled INTEGER);
CREATE TABLE discord_auth_requests (id INTEGER PRIMARY KEY AUTOINCREMENT, requester_id TEXT, requester_name TEXT, request_date TEXT, disposition_date TEXT DEFAULT '', request_status TEXT, player_cross_id TEXT, auth_code TEXT);
CREATE TABLE countries (code TEXT, flag_image BLOB);
CREATE TABLE entities (entity_name TEXT, entity_description TEXT DEFAULT '');
CREATE TABLE items (item_name TEXT, item_category TEXT, item_description TEXT, item_custom_icon TEXT);
CREATE TABLE rat_console_commands (commands TEXT, permission INTEGER, description TEXT);
CREATE TABLE events (id INTEGER PRIMARY KEY AUTOINCREMENT, enabled INTEGER, name TEXT, type TEXT, description TEXT, parameters TEXT, script TEXT, source TEXT, event_order INTEGER, IsAdvancedScript INTEGER, is_server_event INTEGER);
INSERT INTO servers DEFAULT VALUES;
INSERT INTO discord_settings DEFAULT VALUES;
INSERT INTO server_voting DEFAULT VALUES;
INSERT INTO rat (rat_version) VALUES (1);
INSERT INTO groups (group_id, group_name, group_tag, group_desc) VALUES (1, 'DEFAULT', 'DEFAULT', 'Players outside any other group use these attributes');
INSERT INTO group_attrs (group_id, attr_key, attr_name, attr_value, attr_category, attr_scope, attr_desc) VALUES
(1, 'rat_debug', 'rat_debug', 'false', 'RAT', 'RAT', 'Debug logging (true/false)'),
(1, 'WebTokenAdminUser', 'WebTokenAdminUser', '', 'DEFAULT', 'RAT', ''),
(1, 'WebTokenAdminToken', 'WebTokenAdminToken', '', 'DEFAULT', 'RAT', ''),
(1, 'rat_player_positions_csv_enabled', 'rat_player_positions_csv_enabled', 'false', 'Misc', 'RAT', 'Write player positions to a daily CSV file'),
(1, 'rat_player_positions_json_enabled', 'rat_player_positions_json_enabled', 'false', 'Misc', 'RAT', 'Write player positions to a daily JSON file'),
(1, 'player_positions_failed', 'player_positions_failed', 'say "Player positions could not be updated."', 'Misc', 'RAT', 'Sent when player positions fail to update'),
(1, 'blood_moon_tonight', 'blood_moon_tonight', 'say "Blood moon tonight! Get ready."', 'Misc', 'RAT', 'Blood moon warning'),
(1, 'rat_chat_mod_enabled', 'rat_chat_mod_enabled', 'false', 'Chat', 'RAT', 'Chat moderation (true/false)'),
(1, 'rat_ignore_game_chat_string', 'rat_ignore_game_chat_string', '/', 'Chat', 'RAT', 'Game chat starting with this text is not shown in the chat window'),
(1, 'check_inventory_interval', 'check_inventory_interval', '60', 'Security', 'RAT', 'Seconds between inventory checks (0 = off, minimum 60)'),
(1, 'inventory_tracker_enabled', 'inventory_tracker_enabled', 'false', 'Security', 'RAT', 'Record player inventories (true/false)'),
(1, 'inventory_tracker_days', 'inventory_tracker_days', '7', 'Security', 'RAT', 'Days of inventory history to keep'),
(1, 'banned_items_enabled', 'banned_items_enabled', 'false', 'Security', 'RAT', 'Raise Banned Item Found for listed items (true/false)'),
(1, 'banned_items_list', 'banned_items_list', '', 'Security', 'RAT', 'Comma separated item names'),
(1, 'host_check_list', 'host_check_list', '', 'Security', 'RAT', 'Comma separated host names or IP patterns'),
(1, 'ping_enabled', 'ping_enabled', 'false', 'Ping', 'RAT', 'Ping check (true/false)'),
(1, 'ping_max_value', 'ping_max_value', '250', 'Ping', 'RAT', 'Highest ping allowed'),
(1, 'ping_max_failures', 'ping_max_failures', '3', 'Ping', 'RAT', 'High pings in a row before PLAYER FAILED PING CHECK'),
(1, 'bank_enabled', 'bank_enabled', 'true', 'Bank', 'RAT', 'Bank (true/false)'),
(1, 'bank_exchange_rate', 'bank_exchange_rate', '0', 'Bank', 'RAT', 'Percent kept on a withdrawal'),
(1, 'bank_exchange_cmd', 'bank_exchange_cmd', 'give {player_crossid} casinoCoin {bank_withdraw_amount}', 'Bank', 'RAT', 'Command that pays out a withdrawal'),
(1, 'bank_disabled_txt', 'bank_disabled_txt', 'say "The bank is disabled."', 'Bank', 'RAT', ''),
(1, 'bank_balance_txt', 'bank_balance_txt', 'say "{player_name}, your bank balance is {bank_balance}."', 'Bank', 'RAT', ''),
(1, 'bank_has_funds_false_txt', 'bank_has_funds_false_txt', 'say "{player_name}, you do not have enough funds. Balance: {bank_balance}."', 'Bank', 'RAT', ''),
(1, 'bank_withdraw_txt', 'bank_withdraw_txt', 'say "{player_name}, you withdrew {bank_withdraw_amount}. Balance: {bank_balance}."', 'Bank', 'RAT', ''),
(1, 'bank_funds_changed_txt', 'bank_funds_changed_txt', 'say "{player_name}, your bank balance is now {bank_balance}."', 'Bank', 'RAT', ''),
(1, 'bank_pay_self_txt', 'bank_pay_self_txt', 'say "{player_name}, you cannot pay yourself."', 'Bank', 'RAT', ''),
(1, 'grabbag_header_txt', 'grabbag_header_txt', 'say "{player_name}, here is your grab bag:"', 'Grab Bag', 'RAT', ''),
(1, 'grabbag_row_txt', 'grabbag_row_txt', 'say "{gb_item_name} x{gb_item_quantity}"', 'Grab Bag', 'RAT', ''),
(1, 'grabbag_item_cmd', 'grabbag_item_cmd', 'give {player_crossid} {gb_item_code} {gb_item_quantity} {gb_item_quality}', 'Grab Bag', 'RAT', 'Command that gives one item'),
(1, 'grabbag_footer_txt', 'grabbag_footer_txt', 'say "Enjoy, {player_name}!"', 'Grab Bag', 'RAT', ''),
(1, 'cpm_installed', 'cpm_installed', 'false', 'Misc', 'RAT', 'CPM mod installed (true/false)'),
(1, 'spawn_item_header_txt', 'spawn_item_header_txt', 'say "Spawning items for {player_name}:"', 'Item Spawn', 'RAT', ''),
(1, 'spawn_item_row_txt', 'spawn_item_row_txt', 'say "{spawn_item_name} x{spawn_item_quantity}"', 'Item Spawn', 'RAT', ''),
(1, 'spawn_item_cmd', 'spawn_item_cmd', 'give {player_crossid} {spawn_item_code} {spawn_item_quantity} {spawn_item_quality}', 'Item Spawn', 'RAT', 'Command that gives one item'),
(1, 'spawn_item_footer_txt', 'spawn_item_footer_txt', 'say "Items delivered to {player_name}."', 'Item Spawn', 'RAT', ''),
(1, 'tele_enabled', 'tele_enabled', 'true', 'Teleport', 'RAT', 'Teleports (true/false)'),
(1, 'tele_max_destinations', 'tele_max_destinations', '3', 'Teleport', 'RAT', 'Destinations a player may save'),
(1, 'tele_wait_time', 'tele_wait_time', '5', 'Teleport', 'RAT', 'Minutes between teleports (0 = no wait)'),
(1, 'tele_teleport', 'tele_teleport', 'teleportplayer {player_crossid} {tele_coords}', 'Teleport', 'RAT', 'Command that teleports the player'),
(1, 'tele_teleport_txt', 'tele_teleport_txt', 'say "Teleporting {player_name} to {tele_name}."', 'Teleport', 'RAT', ''),
(1, 'tele_saved_txt', 'tele_saved_txt', 'say "Teleport {tele_name} saved at {tele_coords}."', 'Teleport', 'RAT', ''),
(1, 'tele_max_destinations_txt', 'tele_max_destinations_txt', 'say "{player_name}, you already have {tele_max_destinations} teleports."', 'Teleport', 'RAT', ''),
(1, 'tele_dests_list_header_txt', 'tele_dests_list_header_txt', 'say "Teleports of {player_name} (max {tele_max_destinations}):"', 'Teleport', 'RAT', ''),
(1, 'tele_dests_list_item_txt', 'tele_dests_list_item_txt', 'say "{tele_name}: {tele_coords}"', 'Teleport', 'RAT', ''),
(1, 'tele_deleted_txt', 'tele_deleted_txt', 'say "Teleport {tele_name} deleted."', 'Teleport', 'RAT', ''),
(1, 'tele_delete_failed_txt', 'tele_delete_failed_txt', 'say "Teleport {tele_name} could not be deleted."', 'Teleport', 'RAT', ''),
(1, 'tele_not_found_txt', 'tele_not_found_txt', 'say "Teleport {tele_name} was not found."', 'Teleport', 'RAT', ''),
(1, 'tele_must_wait_txt', 'tele_must_wait_txt', 'say "{player_name}, wait {tele_wait_time_left} more minutes to teleport."', 'Teleport', 'RAT', ''),
(1, 'tele_disabled_txt', 'tele_disabled_txt', 'say "Teleports are disabled."', 'Teleport', 'RAT', ''),
(1, 'tele_invalid_name_txt', 'tele_invalid_name_txt', 'say "Please give the teleport a name."', 'Teleport', 'RAT', ''),
(1, 'discord_public_channel', 'discord_public_channel', 'general', 'Discord', 'RAT', 'Public Discord channel'),
(1, 'discord_private_channel', 'discord_private_channel', 'admin', 'Discord', 'RAT', 'Private Discord channel'),
(1, 'discord_link', 'discord_link', '', 'Discord', 'RAT', 'Discord invite link'),
(1, 'thumbnail_link', 'thumbnail_link', '', 'Discord', 'RAT', 'Embed thumbnail URL'),
(1, 'embed_link', 'embed_link', '', 'Discord', 'RAT', 'Embed URL'),
(1, 'dlink_player_notfound_txt', 'dlink_player_notfound_txt', 'That player is not in game. Join the game and try again.', 'Discord', 'RAT', 'Discord private message'),
(1, 'dlink_send_auth_code_txt', 'dlink_send_auth_code_txt', 'say "Discord user {discord_author} asked to link. Link code: {discord_auth_code}"', 'Discord', 'RAT', ''),
(1, 'dlink_code_invalid_txt', 'dlink_code_invalid_txt', 'say "{player_name}, that link code is not valid."', 'Discord', 'RAT', ''),
(1, 'dlink_code_notfound_txt', 'dlink_code_notfound_txt', 'say "{player_name}, that link code was not found."', 'Discord', 'RAT', ''),
(1, 'dlink_code_update_failed_txt', 'dlink_code_update_failed_txt', 'say "{player_name}, the Discord link could not be saved."', 'Discord', 'RAT', ''),
(1, 'dlink_code_success_txt', 'dlink_code_success_txt', 'say "{player_name}, your Discord account is now linked."', 'Discord', 'RAT', ''),
(1, 'server_voting_enabled', 'server_voting_enabled', 'false', 'Server Voting', 'RAT', 'Vote rewards (true/false)'),
(1, 'server_voting_url', 'server_voting_url', 'https://7daystodie-servers.com/', 'Server Voting', 'RAT', 'Page where players vote'),
(1, 'server_voting_bag_id', 'server_voting_bag_id', '1', 'Server Voting', 'RAT', 'Grab bag id given as reward'),
(1, 'server_voting_max_items', 'server_voting_max_items', '2', 'Server Voting', 'RAT', 'Items given as reward'),
(1, 'server_voting_disabled_txt', 'server_voting_disabled_txt', 'say "Vote rewards are disabled."', 'Server Voting', 'RAT', ''),
(1, 'server_voting_notvoted_txt', 'server_voting_notvoted_txt', 'say "{player_name}, you have not voted yet. Vote at {server_voting_url}"', 'Server Voting', 'RAT', ''),
(1, 'server_voting_claimed_txt', 'server_voting_claimed_txt', 'say "Thank you for voting, {player_name}!"', 'Server Voting', 'RAT', ''),
(1, 'server_voting_already_claimed_txt', 'server_voting_already_claimed_txt', 'say "{player_name}, you already claimed your vote reward."', 'Server Voting', 'RAT', ''),
(1, 'server_voting_error_txt', 'server_voting_error_txt', 'say "The vote reward could not be claimed, try again later."', 'Server Voting', 'RAT', '');
INSERT INTO events (enabled, name, type, description, parameters, script, source, event_order, IsAdvancedScript, is_server_event) VALUES (1, 'Server Shutdown Now', 'SERVER SHUTDOWN NOW', 'Saves the world and shuts the game server down', '', 'saveworld' || char(13, 10) || 'shutdown', 'RAT', 1, 0, 1);
INSERT INTO events (enabled, name, type, description, parameters, script, source, event_order, IsAdvancedScript, is_server_event) VALUES (1, 'Server Shutdown Minute', 'SERVER SHUTDOWN MINUTE', 'Tells the players how many minutes are left before the shutdown', '', 'say "The server shuts down in {server_shutdown_minutes} minute(s)."', 'RAT', 1, 0, 1);
INSERT INTO events (enabled, name, type, description, parameters, script, source, event_order, IsAdvancedScript, is_server_event) VALUES (1, 'Server Shutdown Second', 'SERVER SHUTDOWN SECOND', 'Counts the last seconds down to the shutdown', '', 'say "The server shuts down in {server_shutdown_seconds} second(s)."', 'RAT', 1, 0, 1);
