<?php
// WeBup backup script: WeBup fills in this template and uploads it as backup.php to the web site's root.
// Called over HTTP, it archives the web site's folders and dumps its databases into the online backup folder.
$backupwebsite = #backupwebsite#;
$folders = #backup_folder_paths_array#;
$destination = '#backup_destination_folder_path#';
$zipped = '#backup_file_zipped_path#';

$backupdatabase = #backupdatabase#;
$dbhost = array(#dbhost#);
$dbuser = array(#dbuser#);
$dbpass = array(#dbpass#);
$dbname = array(#dbname#);
$dbtable = array(#dbtable#);
$dropTable = array(#dropTable#);

// folder paths are relative to this script's folder
chdir(dirname(__FILE__));
$ok = is_dir($destination) || mkdir($destination, 0755, true);

// files: one zip archive of the listed folders
if ($ok && $backupwebsite && $folders != '') {
    $archive = $destination . '/' . $zipped . '.zip';
    if (file_exists($archive)) unlink($archive);
    exec('zip -r -q ' . escapeshellarg($archive) . ' ' . $folders . ' 2>&1', $output, $rc);
    $ok = ($rc == 0);
}

// databases: one dump a database, of its listed tables or of all of them
if ($ok && $backupdatabase) {
    for ($i = 0; $i < count($dbname); $i++) {
        $cmd = 'mysqldump -h ' . escapeshellarg($dbhost[$i]) . ' -u ' . escapeshellarg($dbuser[$i])
             . ' --password=' . escapeshellarg($dbpass[$i])
             . ($dropTable[$i] == 'True' ? ' --add-drop-table' : ' --skip-add-drop-table')
             . ' ' . escapeshellarg($dbname[$i]);
        foreach (preg_split('/[\s,;]+/', $dbtable[$i], -1, PREG_SPLIT_NO_EMPTY) as $table) {
            $cmd .= ' ' . escapeshellarg($table);
        }
        exec($cmd . ' > ' . escapeshellarg($destination . '/' . $dbname[$i] . '.sql'), $output, $rc);
        if ($rc != 0) {
            $ok = false;
            break;
        }
    }
}

echo $ok ? "RESULT:OK backup done\n" : "RESULT:ERROR\n";
